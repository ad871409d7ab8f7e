' Loads a saved memorial file into the form. LER_DADOSX opens it as file number 2 and picks a
' reader from the first line. LER_DADOSX00 then reads the remaining lines in a fixed order: header
' fields into controls, XNPT semicolon-separated vertex lines into the per-vertex arrays, then
' trailer lines with areas, perimeter, datum and decimal-place settings. SUB_PERIMETRO sums
' XDISTANCIA rounded to NCDD, so it relies on those arrays and NCDD already being loaded. Most
' stored fields carry a three-character prefix that Mid(..., 4) strips.
Option Compare Text
Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

    Public Sub SUB_PERIMETRO()
        ' When XNPT is zero or negative, XPERIMETRO keeps its previous value.
        If XNPT > 0 Then
            Dim PER As Double = 0
            For I = 0 To XNPT - 1
                ' Each side is rounded before it is added, so the total agrees with the rounded
                ' side values; with NCDD = 2, sides 10.004 and 5.006 give 10 + 5.01 = 15.01.
                PER += Math.Round(Val(XDISTANCIA(I)), NCDD)
            Next
            ' Double.ToString follows the current culture and may emit a comma decimal separator,
            ' while Val reads only a period, so the comma is replaced.
            XPERIMETRO = PER.ToString.Replace(",", ".")
        End If
    End Sub

    Private Sub LER_DADOSX()
        ' A missing file returns silently and leaves the form unchanged.
        If Not IO.File.Exists(XARQM) Then Exit Sub
        ' File number 2 stays open while the LER_DADOSX00/XXX/XVV readers pull lines from it, and
        ' is closed once they return or throw.
        FileOpen(2, XARQM, OpenMode.Input)
        Try
            ' The first line only selects the format; the chosen reader continues from the second
            ' line of file 2.
            X00 = LineInput(2)
            ' "00**INCRA", "00-*" and "00**GERAL" must be tested before the bare "00**" prefix,
            ' which would otherwise catch them. Option Compare Text makes all these prefix tests
            ' case-insensitive.
            If Mid(X00, 1, 9) = "00**INCRA" Then
                LER_DADOSX00()
            ElseIf Mid(X00, 1, 4) = "00-*" Then
                LER_DADOSX00()
            ElseIf Mid(X00, 1, 9) = "00**GERAL" Then
                MsgBox("*** ESTE ARQUIVO É DO MEMORIAL GERAL, NÃO PODE SER ABERTO AQUI. ***")
            ElseIf Mid(X00, 1, 4) = "00**" Then
                LER_DADOSXXX()
            ElseIf Mid(X00, 1, 3) = "01-" Then
                LER_DADOSXVV()
            Else
                ' An unrecognised first line loads nothing into the form.
                MsgBox("*** FORMATO DE ARQUIVO INVALIDO, NÃO PODE SER ABERTO. ***")
            End If
        Finally
            FileClose(2)
        End Try
    End Sub

    Private Sub LER_DADOSX00()
        ' Every LineInput advances file 2, so adding, removing or reordering a read shifts every
        ' field after it. A file that ends early throws here; the caller's Finally still closes
        ' it.
        X01 = LineInput(2)
        X02 = LineInput(2)
        X03 = LineInput(2)
        X04 = LineInput(2)
        X05 = LineInput(2)
        X06 = LineInput(2)
        X07 = LineInput(2)
        X08 = LineInput(2)
        X09 = LineInput(2)
        X10 = LineInput(2)
        TXTCODIGO.Text = Mid(X01, 4)
        TXTIMOVEL.Text = Mid(X02, 4)
        TXTPROPRIETARIO.Text = Mid(X03, 4)
        TXTMUNICIPIO.Text = Mid(X04, 4)
        TXTESTADO.Text = Mid(X05, 4)
        TXTCOMARCA.Text = Mid(X06, 4)
        TXTMATRICULA.Text = Mid(X07, 4)
        TXTCERTIFICA.Text = Mid(X08, 4)
        TXTCPFCNPJ.Text = Mid(X09, 4)
        X11 = LineInput(2)
        X12 = LineInput(2)
        X13 = LineInput(2)
        X14 = LineInput(2)
        X15 = LineInput(2)
        X16 = LineInput(2)
        ComboBox3.Text = Mid(X15, 4)
        ComboBox4.Text = Mid(X11, 4)
        ComboBox5.Text = Mid(X12, 4)
        ComboBox6.Text = Mid(X13, 4)
        ' An empty value falls back to the first entry of XLPONTO.
        If Mid(X14, 4) = "" Then
            ComboBox1.Text = XLPONTO(0)
        Else
            ComboBox1.Text = Mid(X14, 4)
        End If
        X17 = LineInput(2)
        X18 = LineInput(2)
        TXTCNS.Text = Mid(X17, 4)
        TXTCINCRA.Text = Mid(X18, 4)
        ' If the text cannot be stored in XSGL, XSGL becomes 1.
        X19 = LineInput(2) : Try : XSGL = Mid(X19, 4) : Catch : XSGL = 1 : End Try
        ' XNPT sets how many vertex lines follow; a non-numeric value throws here.
        X20 = LineInput(2) : XNPT = Mid(X20, 4)
        If XNPT > 0 Then
            For I = 0 To XNPT - 1
                ' Index 0 of each vertex line is skipped and indexes 1 to 32 are read, so a line
                ' with fewer than 33 fields throws.
                Dim XLINHA As String = LineInput(2) : Dim ARR() As String = XLINHA.Split(";")
                X21 = ARR(1) : X22 = ARR(2) : X23 = ARR(3) : X23A = ARR(4) : X23B = ARR(5) : X24 = ARR(6)
                X25 = ARR(7) : X26 = ARR(8) : X27 = ARR(9) : X28 = ARR(10) : X29 = ARR(11)
                X30 = ARR(12) : X31 = ARR(13) : X32 = ARR(14) : X33 = ARR(15) : X34 = ARR(16)
                X35 = ARR(17) : X36 = ARR(18) : X37 = ARR(19) : X38 = ARR(20) : X39 = ARR(21)
                X40 = ARR(22) : X41 = ARR(23) : X42 = ARR(24) : X43 = ARR(25) : X44 = ARR(26)
                X45 = ARR(27) : X46 = ARR(28) : X47 = ARR(29) : X48 = ARR(30) : X49 = ARR(31)
                X50 = ARR(32)
                XVERTICE(I) = Mid(X21, 4)
                XPONTO(I) = Mid(X22, 4)
                XDISTANCIA(I) = Mid(X23, 4)
                ' The X23A and X23B fields have four-character prefixes, so reading starts at
                ' character 5.
                XRAIO(I) = Mid(X23A, 5)
                XCOMP(I) = Mid(X23B, 5)
                XAZIMUTE(I) = Mid(X24, 4)
                XCOORDX(I) = Mid(X25, 4)
                XCOORDY(I) = Mid(X26, 4)
                XSITUACAO(I) = Mid(X27, 4)
                XCONFRONTA(I) = Mid(X28, 4)
                XFESCALA(I) = Mid(X29, 4)
                XLATITUDE(I) = Mid(X30, 4)
                XLONGITUDE(I) = Mid(X31, 4)
                XLATDEC(I) = Mid(X32, 4)
                XLONDEC(I) = Mid(X33, 4)
                XCOORDZ(I) = Mid(X34, 4)
                XSGX(I) = Mid(X35, 4)
                XSGY(I) = Mid(X36, 4)
                XSGZ(I) = Mid(X37, 4)
                XCOORDTLX(I) = Mid(X40, 4)
                XCOORDTLY(I) = Mid(X41, 4)
                XCOORDTLZ(I) = Mid(X42, 4)
                XDISTUTM(I) = Mid(X43, 4)
                XDISTTL(I) = Mid(X44, 4)
                XAZMUTM(I) = Mid(X45, 4)
                XAZMTL(I) = Mid(X46, 4)
                XMETPOS(I) = Mid(X47, 4)
                XTIPLIM(I) = Mid(X48, 4)
                XCNS(I) = Mid(X49, 4)
                XMATR(I) = Mid(X50, 4)
            Next
            Try : LBPONTOS_ATUALIZA() : Catch : End Try
        End If
        ' Forty trailer lines are always read after the vertex lines, whatever XNPT is.
        X51 = LineInput(2)
        X52 = LineInput(2)
        X53 = LineInput(2)
        X54 = LineInput(2)
        X55 = LineInput(2)
        X56 = LineInput(2)
        X57 = LineInput(2)
        X58 = LineInput(2)
        X59 = LineInput(2)
        X60 = LineInput(2)
        X61 = LineInput(2)
        X62 = LineInput(2)
        X63 = LineInput(2)
        X64 = LineInput(2)
        X65 = LineInput(2)
        X66 = LineInput(2)
        X67 = LineInput(2)
        X68 = LineInput(2)
        X69 = LineInput(2)
        X70 = LineInput(2)
        X71 = LineInput(2)
        X72 = LineInput(2)
        X73 = LineInput(2)
        X74 = LineInput(2)
        X75 = LineInput(2)
        X76 = LineInput(2)
        X77 = LineInput(2)
        X78 = LineInput(2)
        X79 = LineInput(2)
        X80 = LineInput(2)
        X81 = LineInput(2)
        X82 = LineInput(2)
        X83 = LineInput(2)
        X84 = LineInput(2)
        X85 = LineInput(2)
        X86 = LineInput(2)
        X87 = LineInput(2)
        X88 = LineInput(2)
        X89 = LineInput(2)
        X90 = LineInput(2)
        XDATA = Mid(X81, 4)
        XAREAM2 = Mid(X82, 4)
        XAREAHA = Mid(X83, 4)
        XPERIMETRO = Mid(X84, 4)
        XAREALOCM2 = Mid(X85, 4)
        XAREALOCHA = Mid(X86, 4)
        XPERILOCAL = Mid(X87, 4)
        XPONTO1 = Mid(X51, 4)
        XLONGIT = Mid(X52, 4)
        XLATITU = Mid(X53, 4)
        XFATORK = Mid(X54, 4)
        XCONVER = Mid(X55, 4)
        XDATUM = Mid(X56, 4)
        IDATUM = Mid(X57, 4)
        XFLAGC = Mid(X58, 4)
        XFLAGV = Mid(X59, 4)
        XFLAGIMP = Mid(X60, 4)
        Dim XNCD As String
        ' NCDA takes up to two characters and the other counts one each. Empty values default to
        ' 0, 2, 2, 3 and 3.
        XNCD = Mid(X61, 4, 2) : If XNCD = "" Then XNCD = "0"
        NCDA = XNCD
        XNCD = Mid(X62, 4, 1) : If XNCD = "" Then XNCD = "2"
        NCDD = XNCD
        XNCD = Mid(X63, 4, 1) : If XNCD = "" Then XNCD = "2"
        NCDC = XNCD
        XNCD = Mid(X64, 4, 1) : If XNCD = "" Then XNCD = "3"
        NCDG = XNCD
        XNCD = Mid(X65, 4, 1) : If XNCD = "" Then XNCD = "3"
        NCDS = XNCD
        TXTRESPONSAVEL.Text = Mid(X71, 4)
        TXTTITULO.Text = Mid(X72, 4)
        ' "CFTA" is tested before "CFT" because "CFT" would also match it. The recognised prefix
        ' goes to ComboBox2 and the rest to TXTCREA; "xx CRT12345" gives "CRT" and "12345". Any
        ' other text is taken whole, with "CREA" assumed.
        If Mid(X73, 4, 4) = "CFTA" Then
            ComboBox2.Text = Mid(X73, 4, 4)
            X73 = Mid(X73, 8)
        ElseIf Mid(X73, 4, 3) = "CFT" Then
            ComboBox2.Text = Mid(X73, 4, 3)
            X73 = Mid(X73, 7)
        ElseIf Mid(X73, 4, 3) = "CRT" Then
            ComboBox2.Text = Mid(X73, 4, 3)
            X73 = Mid(X73, 7)
        ElseIf Mid(X73, 4, 3) = "CAU" Then
            ComboBox2.Text = Mid(X73, 4, 3)
            X73 = Mid(X73, 7)
        ElseIf Mid(X73, 4, 3) = "RRT" Then
            ComboBox2.Text = Mid(X73, 4, 3)
            X73 = Mid(X73, 7)
        Else
            X73 = Mid(X73, 4)
            ComboBox2.Text = "CREA"
        End If
        TXTCREA.Text = X73
        TXTART.Text = Mid(X74, 4)
        ' IDATUM indexes XLDATUM, and its entry replaces the XDATUM value read from the file.
        ComboBox7.Text = XLDATUM(IDATUM)
        XDATUM = XLDATUM(IDATUM)
        ' Only XLNCDA is offset by one; for example, NCDA = 0 selects XLNCDA(1). The other lists
        ' are indexed directly by their count.
        ComboBox11.Text = XLNCDA(NCDA + 1)
        ComboBox12.Text = XLNCDD(NCDD)
        ComboBox13.Text = XLNCDC(NCDC)
        ComboBox14.Text = XLNCDG(NCDG)
        ComboBox15.Text = XLNCDS(NCDS)
    End Sub

End Class
