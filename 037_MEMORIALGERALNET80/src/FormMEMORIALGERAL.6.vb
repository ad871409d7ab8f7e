' Reads one memorial record from file number 2, which the caller must already have opened for
' input and positioned at the record's first line. It fills shared fields, per-point arrays and
' form controls. Two layouts are handled: LER_DADOSX_NOVO reads one value per line, and
' LER_DADOSX_INCRA reads each point as one semicolon-separated line. Both skip unused lines so the
' file position advances exactly, then call LBPONTOS_ATUALIZA once the point arrays are filled.
' Each LineInput must match the file's line order, because one extra or missing read shifts every
' later field.
Option Compare Text


Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.ApplicationServices
Imports Teigha.Geometry
Imports Teigha.Colors
Imports Teigha.GraphicsInterface
Imports Teigha.Aec
Imports ZWCAD.Publisher
Imports Teigha.Windows.OpenDialog

Partial Public Class FormMEMORIALGERAL
    Inherits System.Windows.Forms.Form

    '
    ' LEITURA DE DADOS MEMORIAL NOVO
    '    
    Private Sub LER_DADOSX_NOVO()
        '
        X01 = Mid(LineInput(2), 4)
        ' Mid(..., 4) drops the first three characters of each line and keeps the rest as the
        ' value.
        X02 = Mid(LineInput(2), 4)
        X03 = Mid(LineInput(2), 4)
        X04 = Mid(LineInput(2), 4)
        X05 = Mid(LineInput(2), 4)
        X06 = Mid(LineInput(2), 4)
        X07 = Mid(LineInput(2), 4)
        X08 = Mid(LineInput(2), 4)
        X09 = Mid(LineInput(2), 4)
        X10 = Mid(LineInput(2), 4)
        X11 = Mid(LineInput(2), 4)
        X12 = Mid(LineInput(2), 4)
        X13 = Mid(LineInput(2), 4)
        X14 = Mid(LineInput(2), 4)
        X15 = Mid(LineInput(2), 4)
        X16 = Mid(LineInput(2), 4)
        X17 = Mid(LineInput(2), 4)
        X18 = Mid(LineInput(2), 4)
        X19 = Mid(LineInput(2), 4)
        '
        Me.TXT02.Text = X02
        Me.TXT03.Text = X03
        Me.TXT04.Text = X04
        Me.TXT05.Text = X05
        Me.TXT06.Text = X06
        Me.TXT07.Text = X07
        Me.TXT08.Text = X08
        Me.TXT09.Text = X09
        Me.TXT10.Text = X10
        ' The eleventh value is kept in XMC as well as shown in ComboBox4.
        XMC = X11
        Me.ComboBox4.Text = XMC
        Me.ComboBox5.Text = X12
        Me.ComboBox6.Text = X13
        ' Option Compare Text makes these comparisons case-insensitive, so "p" also maps to GERAL;
        ' any other code, such as "R", is shown as it stands.
        If X14 = "" Or X14 = "P" Or X14 = "M" Or X14 = "V" Then
            Me.ComboBox10.Text = "GERAL"
        Else
            Me.ComboBox10.Text = X14
        End If
        Me.TXT15.Text = X15
        Me.TXT16.Text = X16
        Me.TXT17.Text = X17
        Me.TXT18.Text = X18
        '
        X20 = Mid(LineInput(2), 4)
        ' XNPT takes the numeric value of the text after the prefix, for example "3" gives three
        ' point blocks; text that is not a number makes the conversion throw.
        XNPT = X20
        If XNPT > 0 Then
            For I = 0 To XNPT - 1
                X21 = LineInput(2)
                X22 = LineInput(2)
                X23 = LineInput(2)
                X24 = LineInput(2)
                X25 = LineInput(2)
                X26 = LineInput(2)
                X27 = LineInput(2)
                X28 = LineInput(2)
                X29 = LineInput(2)
                X30 = LineInput(2)
                X31 = LineInput(2)
                X32 = LineInput(2)
                X33 = LineInput(2)
                X34 = LineInput(2)
                XVERTICE(I) = Mid(X21, 4)
                XPONTO(I) = Mid(X22, 4)
                ' This line holds three values by column: the distance in columns 4 to 20, the
                ' radius from column 21, and the next value from column 41.
                XDISTANCIA(I) = Mid(X23, 4, 17)
                ' The radius takes up to 20 characters, columns 21 to 40, so the third value
                ' starts exactly at column 41.
                XRAIO(I) = Mid(X23, 21, 20)
                XCOMP(I) = Mid(X23, 41)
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
                ' These 16 lines are read only to advance the file; X35 to X50 are overwritten on
                ' each pass and keep only the last point's lines.
                X35 = LineInput(2)
                X36 = LineInput(2)
                X37 = LineInput(2)
                X38 = LineInput(2)
                X39 = LineInput(2)
                X40 = LineInput(2)
                X41 = LineInput(2)
                X42 = LineInput(2)
                X43 = LineInput(2)
                X44 = LineInput(2)
                X45 = LineInput(2)
                X46 = LineInput(2)
                X47 = LineInput(2)
                X48 = LineInput(2)
                X49 = LineInput(2)
                X50 = LineInput(2)
            Next I
            ' The point list is refreshed only when at least one point was read.
            Call LBPONTOS_ATUALIZA()
        End If
        X51 = Mid(LineInput(2), 4)
        X52 = Mid(LineInput(2), 4)
        X53 = Mid(LineInput(2), 4)
        X54 = Mid(LineInput(2), 4)
        X55 = Mid(LineInput(2), 4)
        X56 = Mid(LineInput(2), 4)
        X57 = Mid(LineInput(2), 4)
        X58 = Mid(LineInput(2), 4)
        X59 = Mid(LineInput(2), 4)
        X60 = Mid(LineInput(2), 4)
        XPONTOX = X51
        XLONGIT = X52
        XLATITU = X53
        XFATORK = X54
        XCONVER = X55
        XDATUM = X56
        ' IDATUM is the stored number used as an index into XLDATUM, so a value outside that
        ' list's bounds throws here.
        IDATUM = X57
        Me.ComboBox7.Text = XLDATUM(IDATUM)
        XFLAGC = X58
        XFLAGV = X59
        '
        X61 = Mid(LineInput(2), 4)
        X62 = Mid(LineInput(2), 4)
        X63 = Mid(LineInput(2), 4)
        X64 = Mid(LineInput(2), 4)
        X65 = Mid(LineInput(2), 4)
        NCDA = X61
        NCDD = X62
        NCDC = X63
        NCDG = X64

        ' NCDA is shifted by one, so a stored 0 selects element 1 of XLNCDA, while the other three
        ' indexes use the stored value directly.
        Me.ComboBox11.Text = XLNCDA(NCDA + 1)
        Me.ComboBox8.Text = XLNCDD(NCDD)
        Me.ComboBox9.Text = XLNCDC(NCDC)
        Me.ComboBox14.Text = XLNCDG(NCDG)
        ' These five lines keep their prefix because Mid is not applied.
        X66 = LineInput(2)
        X67 = LineInput(2)
        X68 = LineInput(2)
        X69 = LineInput(2)
        X70 = LineInput(2)
        X71 = Mid(LineInput(2), 4)
        X72 = Mid(LineInput(2), 4)
        X73 = Mid(LineInput(2), 4)
        X74 = Mid(LineInput(2), 4)
        Me.TXTRESPONSAVEL.Text = X71
        Me.TXTTITULO.Text = X72
        Me.TXTCREA.Text = X73
        Me.TXT74.Text = X74
        X75 = Mid(LineInput(2), 4)
        X76 = Mid(LineInput(2), 4)
        X77 = Mid(LineInput(2), 4)
        X78 = Mid(LineInput(2), 4)
        Me.TXT81.Text = X75
        Me.TXT82.Text = X76
        Me.TXT83.Text = X77
        Me.TXT84.Text = X78
        X79 = LineInput(2)
        X80 = LineInput(2)
        X81 = LineInput(2)
        X82 = LineInput(2)
        X83 = LineInput(2)
        X84 = LineInput(2)
        ' After skipping X79 and X80, the third to sixth lines of this group hold the date, area
        ' in square meters, area in hectares and perimeter.
        XDATA = Mid(X81, 4)
        XAREAM2 = Mid(X82, 4)
        XAREAHA = Mid(X83, 4)
        ' Hectares are shown before square meters, for example "2.5 / 25000".
        TXT43.Text = XAREAHA & " / " & XAREAM2
        XPERIMETRO = Mid(X84, 4)
        TXT44.Text = XPERIMETRO
        ' The last six lines are read only to move the file past the end of the record.
        X85 = LineInput(2)
        X86 = LineInput(2)
        X87 = LineInput(2)
        X88 = LineInput(2)
        X89 = LineInput(2)
        X90 = LineInput(2)
    End Sub
    '
    ' LEITURA DE DADOS MEMORIAL INCRA
    '    
    Private Sub LER_DADOSX_INCRA()
        ' The INCRA layout starts with 19 header lines that are read into XS and discarded.
        Dim XS As String
        Dim ARQX() As String
        '
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        '
        XS = LineInput(2)
        XS = LineInput(2)
        '
        X20 = LineInput(2)
        ' The point count line keeps its prefix in X20, and only the text from column 4 is
        ' converted.
        XNPT = Mid(X20, 4)
        If XNPT > 0 Then
            For I = 0 To XNPT - 1
                ' Each point is one line split on ";"; field 0 is ignored, and a line with fewer
                ' than 33 fields throws an index error.
                XS = LineInput(2)
                ARQX = XS.Split(";")
                X21 = ARQX(1)
                X22 = ARQX(2)
                X23 = ARQX(3)
                X23A = ARQX(4)
                X23B = ARQX(5)
                X24 = ARQX(6)
                X25 = ARQX(7)
                X26 = ARQX(8)
                X27 = ARQX(9)
                X28 = ARQX(10)
                X29 = ARQX(11)
                X30 = ARQX(12)
                X31 = ARQX(13)
                X32 = ARQX(14)
                X33 = ARQX(15)
                X34 = ARQX(16)
                XVERTICE(I) = Mid(X21, 4)
                XPONTO(I) = Mid(X22, 4)
                XDISTANCIA(I) = Mid(X23, 4)
                ' The radius and the following value drop four prefix characters instead of three.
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
                ' Fields 17 to 32 are copied only into X35 to X50, which hold the last point's
                ' values after the loop.
                X35 = ARQX(17)
                X36 = ARQX(18)
                X37 = ARQX(19)
                X38 = ARQX(20)
                X39 = ARQX(21)
                X40 = ARQX(22)
                X41 = ARQX(23)
                X42 = ARQX(24)
                X43 = ARQX(25)
                X44 = ARQX(26)
                X45 = ARQX(27)
                X46 = ARQX(28)
                X47 = ARQX(29)
                X48 = ARQX(30)
                X49 = ARQX(31)
                X50 = ARQX(32)
            Next I
            ' Any exception from the list refresh is swallowed, so the rest of the record is still
            ' read.
            Try
                LBPONTOS_ATUALIZA()
            Catch

            End Try
        End If
        ' Thirty lines are skipped, after which the next four lines hold the date, areas and
        ' perimeter in the same order as the other layout.
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        X81 = LineInput(2)
        X82 = LineInput(2)
        X83 = LineInput(2)
        X84 = LineInput(2)
        XDATA = Mid(X81, 4)
        XAREAM2 = Mid(X82, 4)
        XAREAHA = Mid(X83, 4)
        TXT43.Text = XAREAHA & " / " & XAREAM2
        XPERIMETRO = Mid(X84, 4)
        TXT44.Text = XPERIMETRO
        ' The final six lines are read only to leave the file positioned after this record.
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
        XS = LineInput(2)
    End Sub
End Class
