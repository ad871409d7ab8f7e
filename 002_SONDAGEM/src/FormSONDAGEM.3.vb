' Validates and fills a report-entry form: VERIFICADADOS checks the header text boxes,
' SUBLBMATERIAL shows the material table in LBMATERIAL, and material names are mapped through LMN
' and LMC. Header data is kept per report number in the text file named by XARQREF, which
' SUBGRAVAREF and SUBLERREF read with the same four-line record layout on file number 3. Option
' Compare Text makes every = and <> string test here case-insensitive.
Option Compare Text

Imports System.Runtime.InteropServices.Marshal
Imports SONDAGEM.ModSONDAGEM

Partial Friend Class FormSONDAGEM
    Inherits System.Windows.Forms.Form

    Dim I, NM As Short
    Dim XARQREF As String
    ''' <summary>
    ''' Set by VERIFICADADOS, True only when every checked box is non-empty; it is that Sub's only
    ''' way to report the outcome.
    ''' </summary>
    Dim XFLAGVERIFICA As Boolean
    ''' <summary>
    ''' Rows 1 to NM hold material entries, and SUBLBMATERIAL never reads row 0.
    ''' </summary>
    Dim MATERIAL(999, 16) As String
    ''' <summary>
    ''' Parallel tables indexed 0 to 10: LMN(i) is a material name and LMC(i) is its code, searched
    ''' by SUBMATERIAL and SUBIMATERIAL.
    ''' </summary>
    Dim LMC(10), LMN(10) As String
    Dim MATERIALV(999, 16), GOLPES(999, 7), GOLPESV(999, 7) As String
    Dim J, K, NG As Short
    Dim ILB, ILBM, ILM1, ILM2, ILM3, ILM4 As Integer
    Dim FLAGSALVAR, FLAGINS, FLAGGEO As Boolean
    Dim TXT, TXTHT1, TXTHT2, TXTHT3, TXTHT4 As String
    Dim XARQDAT, XARQTXT, XNOME As String
    Dim XTIPO As Short
    Dim LI(20), LINHA(20) As String
    ''' <summary>
    ''' Report models offered by ComboBox0 ("Modelo Relatorio"); the chosen one is saved on line 5 of
    ''' the log and handed to the drawing program in USERS5.
    ''' </summary>
    Dim TIPOREL() As String = {"MODELO-1", "MODELO-2"}

    Public WithEvents TXTCLIE As TextBox
    Public WithEvents TXTREFE As TextBox
    Public WithEvents TXTENDR As TextBox
    Public WithEvents TXTNFUR As TextBox
    Public WithEvents TXTDIMA As TextBox
    Public WithEvents TXTCOT1 As TextBox
    Public WithEvents TXTENGE As TextBox
    Public WithEvents TXTDENU As TextBox
    Public WithEvents TXTDEST As TextBox
    Public WithEvents TXTBCES As TextBox
    Public WithEvents TXTNAIN As TextBox
    Public WithEvents TXTNAFI As TextBox
    Public WithEvents TXTNAINDH As TextBox
    Public WithEvents TXTNAFIDH As TextBox

    Public Sub VERIFICADADOS()
        'verifica dados
        XFLAGVERIFICA = False
        If TXTCLIE.Text = "" Then
            TXTCLIE.Focus() : MsgBox("*** Informe o Nome do Cliente. ***") : Exit Sub
        End If
        If TXTREFE.Text = "" Then
            TXTREFE.Focus() : MsgBox("*** Informe o Numero do Relatorio. ***") : Exit Sub
        End If
        If TXTENDR.Text = "" Then
            TXTENDR.Focus() : MsgBox("*** Informe o Endereço. ***") : Exit Sub
        End If
        If TXTBCES.Text = "" Then
            TXTBCES.Focus() : MsgBox("*** Informe o Bairro / Cidade / Estado. ***") : Exit Sub
        End If
        If TXTNFUR.Text = "" Then
            TXTNFUR.Focus() : MsgBox("*** Informe o Numero do furo. ***") : Exit Sub
        End If
        If TXTDIMA.Text = "" Then
            TXTDIMA.Focus() : MsgBox("*** Informe a Data de Inicio. ***") : Exit Sub
        End If
        If TXTCOT1.Text = "" Then
            TXTCOT1.Focus() : MsgBox("*** Informe a Cota do Furo. ***") : Exit Sub
        End If
        If TXTENGE.Text = "" Then
            TXTENGE.Focus() : MsgBox("*** Informe o revestimento. ***") : Exit Sub
        End If
        If TXTDENU.Text = "" Then
            TXTDENU.Focus() : MsgBox("*** Informe o Numero do Desenho. ***") : Exit Sub
        End If
        If TXTDEST.Text = "" Then
            TXTDEST.Focus() : MsgBox("*** Informe o Nome do Desenhista. ***") : Exit Sub
        End If
        If TXTNAIN.Text = "" Then
            TXTNAIN.Focus() : MsgBox("*** Informe o Nivel Inicial. ***") : Exit Sub
        End If
        If TXTNAINDH.Text = "" Then
            TXTNAINDH.Focus() : MsgBox("*** Informe a Data e Hora do Nivel Inicial. ***") : Exit Sub
        End If
        If TXTNAFI.Text = "" Then
            TXTNAFI.Focus() : MsgBox("*** Informe o Nivel Final. ***") : Exit Sub
        End If
        If TXTNAFIDH.Text = "" Then
            TXTNAFIDH.Focus() : MsgBox("*** Informe a Data e Hora do Nivel Final. ***") : Exit Sub
        End If
        XFLAGVERIFICA = True
    End Sub
    ''' <summary>
    ''' Rebuilds the list from scratch, one line per row 1 to NM: columns 1 and 2, then columns 13
    ''' to 16 and column 7 as fixed-width fields.
    ''' </summary>
    Public Sub SUBLBMATERIAL()
        Dim STR(7) As String
        LBMATERIAL.Items.Clear()
        For I = 1 To NM
            STR(1) = MATERIAL(I, 1)
            STR(2) = MATERIAL(I, 2)
            ' Columns 13 to 16 (the long material names) are cut to 8 characters and right-aligned, so
            ' "ARGILA" becomes "  ARGILA" and the list columns line up.
            STR(3) = Mid(MATERIAL(I, 13), 1, 8).PadLeft(8, " "c)
            STR(4) = Mid(MATERIAL(I, 14), 1, 8).PadLeft(8, " "c)
            STR(5) = Mid(MATERIAL(I, 15), 1, 8).PadLeft(8, " "c)
            STR(6) = Mid(MATERIAL(I, 16), 1, 8).PadLeft(8, " "c)
            ' Column 7 gets a wider field, cut to 20 characters and right-aligned the same way.
            STR(7) = Mid(MATERIAL(I, 7), 1, 20).PadLeft(20, " "c)
            LBMATERIAL.Items.Add(STR(1) + " " + STR(2) + "  " + STR(3) + " " + STR(4) + " " + STR(5) + " " + STR(6) + "  " + STR(7))
        Next
    End Sub
    ''' <summary>
    ''' Returns the LMC code for a material name, or "NENHUM" when no LMN entry matches. The loop
    ''' does not stop at a hit, so with duplicate names the highest index wins.
    ''' </summary>
    Public Function SUBMATERIAL(ByRef MATN)
        Dim IM As Short
        SUBMATERIAL = "NENHUM"
        For IM = 0 To 10
            If MATN = LMN(IM) Then
                SUBMATERIAL = LMC(IM)
            End If
        Next IM
        Exit Function
    End Function
    ''' <summary>
    ''' Same search as SUBMATERIAL but returns the index. A result of 0 comes both from no match and
    ''' from a match in slot 0.
    ''' </summary>
    Public Function SUBIMATERIAL(ByRef MATN)
        Dim IM As Short
        SUBIMATERIAL = 0
        For IM = 0 To 10
            If MATN = LMN(IM) Then
                SUBIMATERIAL = IM
            End If
        Next IM
        Exit Function
    End Function
    ''' <summary>
    ''' Stores report number, client, address and bairro/city/state as a four-line record. The whole
    ''' file is loaded into R1 from index 1, and a matching record is updated in memory. The file is
    ''' rewritten only if the report was new or changed; with 3 stored reports and an unknown
    ''' number, NR becomes 4 and 16 lines are written.
    ''' </summary>
    Public Sub SUBGRAVAREF()
        Dim R1(9999, 4) As String
        Dim NR As Short, KR As Short
        Dim XFLAGNOVO As Boolean, XFLAGGRAVAR As Boolean
        XFLAGNOVO = True : XFLAGGRAVAR = False
        FileOpen(3, XARQREF, OpenMode.Input)
        NR = 0
        Do While Not EOF(3)
            NR = NR + 1
            R1(NR, 1) = LineInput(3)
            R1(NR, 2) = LineInput(3)
            R1(NR, 3) = LineInput(3)
            R1(NR, 4) = LineInput(3)
            If R1(NR, 1) = TXTREFE.Text Then
                XFLAGNOVO = False
                If R1(NR, 2) <> TXTCLIE.Text Or R1(NR, 3) <> TXTENDR.Text Or R1(NR, 4) <> TXTBCES.Text Then
                    R1(NR, 2) = TXTCLIE.Text
                    R1(NR, 3) = TXTENDR.Text
                    R1(NR, 4) = TXTBCES.Text
                    XFLAGGRAVAR = True
                End If
            End If
        Loop
        FileClose(3)
        If XFLAGNOVO Then
            NR = NR + 1
            R1(NR, 1) = TXTREFE.Text
            R1(NR, 2) = TXTCLIE.Text
            R1(NR, 3) = TXTENDR.Text
            R1(NR, 4) = TXTBCES.Text
        End If
        If XFLAGNOVO = True Or XFLAGGRAVAR = True Then
            FileOpen(3, XARQREF, OpenMode.Output)
            For KR = 1 To NR
                PrintLine(3, R1(KR, 1))
                PrintLine(3, R1(KR, 2))
                PrintLine(3, R1(KR, 3))
                PrintLine(3, R1(KR, 4))
            Next KR
            FileClose(3)
        End If
    End Sub
    ''' <summary>
    ''' Copies client, address and bairro/city/state from the record whose first line equals the
    ''' report number. With no match the boxes keep their text, and with repeated numbers the last
    ''' record wins.
    ''' </summary>
    Public Sub SUBLERREF()
        Dim R1 As String, R2 As String, R3 As String
        Dim R4 As String
        FileOpen(3, XARQREF, OpenMode.Input)
        Do While Not EOF(3)
            R1 = LineInput(3)
            R2 = LineInput(3)
            R3 = LineInput(3)
            R4 = LineInput(3)
            If R1 = TXTREFE.Text Then
                TXTCLIE.Text = R2
                TXTENDR.Text = R3
                TXTBCES.Text = R4
            End If
        Loop
        FileClose(3)
    End Sub

End Class
