' Saves and loads a lot's memorial data as a text file at NOMEARQ, where each line is a two-digit
' code, a separator, and a value starting at character 4. LER_DADOSX_LOTEURB reads the codes into
' locals, per-vertex arrays and module fields, then copies them into the form's controls.
' SUB_GRAVARDADOSX writes the same codes back from those controls and fields, in the order the
' reader expects. Vertex data is a code 20 count followed by exactly eleven lines per vertex
' (codes 21 to 31), which the reader consumes by position rather than by code. Both methods use
' file number 2 and close it when they finish.
Partial Public Class FormMEMORIAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The first line is read without an EOF check and discarded, so the file must contain at least
    ''' the header line. Values are held in locals until the loop ends, so if a code repeats, its
    ''' last occurrence wins. A code that is missing keeps its default here: empty, "0" for 57, or
    ''' "2" for 60 and 61.
    ''' </summary>
    Private Sub LER_DADOSX_LOTEURB()
        Dim wDADO As String
        Dim W01 As String = ""
        Dim W02 As String = ""
        Dim W03 As String = ""
        Dim W04 As String = ""
        Dim W05 As String = ""
        Dim W06 As String = ""
        Dim W07 As String = ""
        Dim W08 As String = ""
        Dim W09 As String = ""
        Dim W10 As String = ""
        Dim W11 As String = ""
        Dim W12 As String = ""
        Dim W13 As String = ""
        Dim W14 As String = ""
        Dim W15 As String = ""
        Dim W16 As String = ""
        Dim W17 As String = ""
        Dim W18 As String = ""
        Dim W19 As String = ""
        Dim W20 As String
        Dim W21, W22, W23, W24, W25, W26, W27, W28, W29, W30, W31 As String
        Dim W41 As String
        Dim W42 As String
        Dim W43 As String = ""
        Dim W44 As String = ""
        Dim W51 As String = ""
        Dim W52 As String = ""
        Dim W53 As String = ""
        Dim W54 As String = ""
        Dim W55 As String = ""
        Dim W56 As String = ""
        Dim W57 As String = "0"
        Dim W58 As String = ""
        Dim W59 As String = ""
        ' These defaults of "2" become list indexes for ComboBox8 and ComboBox9 when codes 60 or
        ' 61 are absent.
        Dim W60 As String = "2"
        Dim W61 As String = "2"
        Dim W71 As String = ""
        Dim W72 As String = ""
        Dim W73 As String = ""
        Dim W74 As String = ""
        Dim W81 As String = ""
        Dim w82 As String = ""
        Dim w83 As String = ""
        Dim w84 As String = ""

        FileOpen(2, NOMEARQ, OpenMode.Input)
        wDADO = LineInput(2) 'le o primeiro e despresa
        Do While Not EOF(2)
            wDADO = LineInput(2) 'le o resto
            ' Dispatch uses the first two characters, and every value is taken from character 4
            ' onward, skipping the separator at position 3; for example, "05-ABC" gives code "05"
            ' and value "ABC".
            Select Case Mid$(wDADO, 1, 2)
                Case "01"
                    W01 = Mid$(wDADO, 4)
                Case "02"
                    W02 = Mid$(wDADO, 4)
                Case "03"
                    W03 = Mid$(wDADO, 4)
                Case "04"
                    W04 = Mid$(wDADO, 4)
                Case "05"
                    W05 = Mid$(wDADO, 4)
                Case "06"
                    W06 = Mid$(wDADO, 4)
                Case "07"
                    W07 = Mid$(wDADO, 4)
                Case "08"
                    W08 = Mid$(wDADO, 4)
                Case "09"
                    W09 = Mid$(wDADO, 4)
                Case "10"
                    W10 = Mid$(wDADO, 4)
                Case "11"
                    W11 = Mid$(wDADO, 4)
                Case "12"
                    W12 = Mid$(wDADO, 4)
                Case "13"
                    W13 = Mid$(wDADO, 4)
                Case "14"
                    W14 = Mid$(wDADO, 4)
                Case "15"
                    W15 = Mid$(wDADO, 4)
                Case "16"
                    W16 = Mid$(wDADO, 4)
                Case "17"
                    W17 = Mid$(wDADO, 4)
                Case "18"
                    W18 = Mid$(wDADO, 4)
                Case "19"
                    W19 = Mid$(wDADO, 4)
                Case "20"
                    W20 = Mid$(wDADO, 4)
                    ' Val reads the leading number, so "3" makes the loop below consume 3 × 11 =
                    ' 33 lines. Text that is not a number gives 0, so no lines are read here, and
                    ' the 21–31 lines that follow each fall through to Case Else.
                    _pointCount = Val(W20)
                    If _pointCount > 0 Then
                        ' The eleven lines are read by position, with no prefix or EOF check, so
                        ' each vertex must have all eleven lines in order. The X arrays must hold
                        ' at least _pointCount entries.
                        For I = 0 To _pointCount - 1 Step 1

                            W21 = LineInput(2) '21-
                            W22 = LineInput(2) '22-
                            ' 23-
                            W23 = LineInput(2)
                            W24 = LineInput(2) '24-
                            W25 = LineInput(2) '25-
                            W26 = LineInput(2) '26-
                            W27 = LineInput(2) '27-
                            W28 = LineInput(2) '28-
                            W29 = LineInput(2) '29-
                            W30 = LineInput(2) '30-
                            W31 = LineInput(2) '31-
                            XVERTICE(I) = Mid$(W21, 4)
                            XPONTO(I) = Mid$(W22, 4)
                            XDISTANCIA(I) = Mid$(W23, 4, 17)
                            XRAIO(I) = Mid$(W23, 21, 20)
                            XCOMP(I) = Mid$(W23, 41)
                            XAZIMUTE(I) = Mid$(W24, 4)
                            XCOORDX(I) = Mid$(W25, 4)
                            XCOORDY(I) = Mid$(W26, 4)
                            XSITUACAO(I) = Mid$(W27, 4)
                            XCONFRONTA(I) = Mid$(W28, 4)
                            XFESCALA(I) = Mid$(W29, 4)
                            XLATITUDE(I) = Mid$(W30, 4)
                            XLONGITUDE(I) = Mid$(W31, 4)
                        Next
                        ' Runs once, only after every vertex has been loaded into the arrays.
                        Call LBPONTOS_ATUALIZA()
                    End If
                Case "41"
                    W41 = wDADO
                    XDATA = Mid$(W41, 4)
                Case "42"
                    W42 = wDADO
                    XAREAM2 = Mid$(W42, 4)
                Case "43"
                    W43 = wDADO
                    XAREAHA = Mid$(W43, 4)
                    ' Combines hectares with the square-metre area taken from code 42, which the
                    ' writer always emits before 43.
                    TXT43.Text = XAREAHA & " / " & XAREAM2
                Case "44"
                    W44 = wDADO
                    XPERIMETRO = Mid$(W44, 4)
                    TXT44.Text = XPERIMETRO
                Case "51"
                    W51 = Mid$(wDADO, 4)
                Case "52"
                    W52 = Mid$(wDADO, 4)
                Case "53"
                    W53 = Mid$(wDADO, 4)
                Case "54"
                    W54 = Mid$(wDADO, 4)
                Case "55"
                    W55 = Mid$(wDADO, 4)
                Case "56"
                    W56 = Mid$(wDADO, 4)
                Case "57"
                    W57 = Mid$(wDADO, 4)
                Case "58"
                    W58 = Mid$(wDADO, 4)
                Case "59"
                    W59 = Mid$(wDADO, 4)
                Case "60"
                    W60 = Mid$(wDADO, 4)
                Case "61"
                    W61 = Mid$(wDADO, 4)
                Case "71"
                    W71 = Mid$(wDADO, 4)
                Case "72"
                    W72 = Mid$(wDADO, 4)
                Case "73"
                    W73 = Mid$(wDADO, 4)
                Case "74"
                    W74 = Mid$(wDADO, 4)
                Case "81"
                    W81 = Mid$(wDADO, 4)
                Case "82"
                    w82 = Mid$(wDADO, 4)
                Case "83"
                    w83 = Mid$(wDADO, 4)
                Case "84"
                    w84 = Mid$(wDADO, 4)
                Case Else
                    ' Unknown codes, and any 21–31 line found outside a vertex block, are only
                    ' logged and then ignored.
                    Console.WriteLine("***NADA ***") 'pula linha

            End Select
        Loop
        TXT02.Text = W02
        TXT03.Text = W03
        TXT04.Text = W04
        TXT05.Text = W05
        TXT06.Text = W06
        TXT07.Text = W07
        TXT08.Text = W08
        TXT09.Text = W09
        TXT10.Text = W10
        ' Code 11 is kept in _centralMeridian as well as shown in ComboBox4, because the writer
        ' saves the field and not the combo text.
        _centralMeridian = W11
        ComboBox4.Text = _centralMeridian
        ComboBox5.Text = W12
        ComboBox6.Text = W13
        ' An empty code 14 falls back to "MODELO-1".
        If W14 = "" Then
            ComboBox10.Text = "MODELO-1"
        Else
            ComboBox10.Text = W14
        End If
        TXT15.Text = W15
        TXT16.Text = W16
        TXT17.Text = W17
        TXT18.Text = W18
        XPONTOX = W51
        XLONGIT = W52
        XLATITU = W53
        XFATORK = W54
        XCONVER = W55
        XDATUM = W56
        IDATUM = Val(W57)
        _flagC = W58
        _flagV = W59
        _cddIndex = Val(W60)
        _cdcIndex = Val(W61)
        ' The indexes from codes 60 and 61 must be valid positions in _cddList and _cdcList.
        ComboBox8.Text = _cddList(_cddIndex)
        ComboBox9.Text = _cdcList(_cdcIndex)
        TXTRESPONSAVEL.Text = W71
        TXTTITULO.Text = W72
        TXTCREA.Text = W73
        TXT74.Text = W74
        TXT81.Text = W81
        TXT82.Text = w82
        TXT83.Text = w83
        TXT84.Text = w84
        FileClose(2)

    End Sub
    ''' <summary>
    ''' OpenMode.Output replaces any existing file at NOMEARQ. Codes 01 and 19 are written with
    ''' empty values, and the reader loads them but never uses them.
    ''' </summary>
    Public Sub SUB_GRAVARDADOSX()
        FileOpen(2, NOMEARQ, OpenMode.Output)
        ' Header line that the reader skips without checking it.
        PrintLine(2, "00**LOTEURB")
        'INICIO MEMORIAL-----------------
        PrintLine(2, "01-")
        PrintLine(2, "02-" & TXT02.Text)
        PrintLine(2, "03-" & TXT03.Text)
        PrintLine(2, "04-" & TXT04.Text)
        PrintLine(2, "05-" & TXT05.Text)
        PrintLine(2, "06-" & TXT06.Text)
        PrintLine(2, "07-" & TXT07.Text)
        PrintLine(2, "08-" & TXT08.Text)
        PrintLine(2, "09-" & TXT09.Text)
        PrintLine(2, "10-" & TXT10.Text)
        PrintLine(2, "11-" & _centralMeridian)
        PrintLine(2, "12-" & ComboBox5.Text)
        PrintLine(2, "13-" & ComboBox6.Text)
        PrintLine(2, "14-" & ComboBox10.Text)
        PrintLine(2, "15-" & TXT15.Text)
        PrintLine(2, "16-" & TXT16.Text)
        PrintLine(2, "17-" & TXT17.Text)
        PrintLine(2, "18-" & TXT18.Text)
        PrintLine(2, "19-")

        ' The count must equal the number of eleven-line groups written below, because the reader
        ' uses it to know how many lines to consume.
        PrintLine(2, "20-" & _pointCount)
        If _pointCount > 0 Then
            For I As Short = 0 To _pointCount - 1 Step 1
                PrintLine(2, "21-" & XVERTICE(I))
                PrintLine(2, "22-" & XPONTO(I))
                ' Padding keeps the columns fixed for the reader: a distance of "12.5" is padded
                ' to 17 characters, so the radius always starts at character 21.
                PrintLine(2, "23-" & XDISTANCIA(I).PadRight(17, " ") & XRAIO(I).PadRight(20, " ") & XCOMP(I))
                PrintLine(2, "24-" & XAZIMUTE(I))
                PrintLine(2, "25-" & XCOORDX(I))
                PrintLine(2, "26-" & XCOORDY(I))
                PrintLine(2, "27-" & XSITUACAO(I))
                PrintLine(2, "28-" & XCONFRONTA(I))
                ' For these VIXTIPO values, scale factor, latitude and longitude are recomputed
                ' from the vertex's UTM coordinates instead of using the stored arrays. CONVERTE
                ' and CALCULA_FATOR_ESCALA run in this order, and their results are read from
                ' VFATORESCALA, _latitude and _longitude. The XFESCALA, XLATITUDE and XLONGITUDE
                ' arrays are left unchanged; only the file receives the new values.
                If (VIXTIPO = 4 Or VIXTIPO = 51 Or VIXTIPO = 52 Or VIXTIPO = 6) Then
                    _utmX = XCOORDX(I)
                    _utmY = XCOORDY(I)
                    CONVERTE()
                    CALCULA_FATOR_ESCALA()
                    PrintLine(2, "29-" & VFATORESCALA)
                    PrintLine(2, "30-" & _latitude)
                    PrintLine(2, "31-" & _longitude)
                Else
                    PrintLine(2, "29-" & XFESCALA(I))
                    PrintLine(2, "30-" & XLATITUDE(I))
                    PrintLine(2, "31-" & XLONGITUDE(I))
                End If
            Next
        End If

        PrintLine(2, "41-" & XDATA)
        PrintLine(2, "42-" & XAREAM2)
        PrintLine(2, "43-" & XAREAHA)
        PrintLine(2, "44-" & XPERIMETRO)
        PrintLine(2, "51-" & XPONTOX)
        PrintLine(2, "52-" & XLONGIT)
        PrintLine(2, "53-" & XLATITU)
        PrintLine(2, "54-" & XFATORK)
        PrintLine(2, "55-" & XCONVER)
        PrintLine(2, "56-" & XDATUM)
        ' Written through Val so the reader's Val on code 57 gets a plain number back.
        PrintLine(2, "57-" & Val(IDATUM))
        PrintLine(2, "58-" & _flagC)
        PrintLine(2, "59-" & _flagV)
        PrintLine(2, "60-" & Val(_cddIndex))
        PrintLine(2, "61-" & Val(_cdcIndex))
        PrintLine(2, "71-" & TXTRESPONSAVEL.Text)
        PrintLine(2, "72-" & TXTTITULO.Text)
        PrintLine(2, "73-" & TXTCREA.Text)
        PrintLine(2, "74-" & TXT74.Text)
        PrintLine(2, "81-" & TXT81.Text)
        PrintLine(2, "82-" & TXT82.Text)
        PrintLine(2, "83-" & TXT83.Text)
        PrintLine(2, "84-" & TXT84.Text)
        FileClose(2)

    End Sub
End Class
