' Keeps a borehole form's entries in sync with two in-memory tables and marks the form as changed.
' Every TextChanged handler sets FLAGSALVAR when its field holds text, and the exit handlers
' rewrite number fields as fixed-decimal text with a dot. CMDOKM and CMDOK keep MATERIAL (16
' columns, NM rows) and GOLPES (7 columns, NG rows) in ascending order of their first-column
' depth. Each either updates the row whose depth text matches or inserts a new row through the
' scratch arrays MATERIALV/GOLPESV. The combo boxes record indexes ILM1 to ILM4 into LMN and LMC,
' which CMDOKM copies into rows. Option Compare Text makes every string comparison here
' case-insensitive, and I, J, K and TXT are not local, so each method overwrites them.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Friend Class FormSONDAGEM
    Inherits System.Windows.Forms.Form

    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Public WithEvents TXTDTMA As System.Windows.Forms.TextBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents ComboBox0 As System.Windows.Forms.ComboBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents CMDVIDEO As System.Windows.Forms.Button

    ''' <summary>
    ''' Only non-empty text marks the form changed; clearing a field never resets FLAGSALVAR. Every
    ''' TextChanged handler below follows this rule.
    ''' </summary>
    Private Sub TXTCLIE_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTCLIE.TextChanged
        If TXTCLIE.Text <> "" Then FLAGSALVAR = True
    End Sub

    Private Sub TXTREFE_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTREFE.TextChanged
        If TXTREFE.Text <> "" Then FLAGSALVAR = True
    End Sub


    Private Sub TXTNFUR_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTNFUR.TextChanged
        If TXTNFUR.Text <> "" Then FLAGSALVAR = True
    End Sub

    ''' <summary>
    ''' SUBLERREF runs only when TXTENDR is still blank and the code is not "SP-01". Because of
    ''' Option Compare Text, "sp-01" is also excluded.
    ''' </summary>
    Private Sub TXTNFUR_Exit(ByVal Cancel As Boolean)
        If TXTNFUR.Text <> "" Then
            If TXTENDR.Text = "" And TXTNFUR.Text <> "SP-01" Then SUBLERREF()
        End If
    End Sub
    Private Sub TXTENDR_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTENDR.TextChanged
        If TXTENDR.Text <> "" Then FLAGSALVAR = True
    End Sub

    Private Sub TXTBCES_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTBCES.TextChanged
        If TXTBCES.Text <> "" Then FLAGSALVAR = True
    End Sub

    Private Sub TXTCOT1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTCOT1.TextChanged
        If TXTCOT1.Text <> "" Then FLAGSALVAR = True
    End Sub
    ''' <summary>
    ''' Val reads only a dot as the decimal mark and stops at the first other character. Format then
    ''' writes the current culture's separator, so a comma is turned back into a dot. Every
    ''' character is copied. For example, "1.5" becomes "1,50" and then "1.50".
    ''' </summary>
    Private Sub TXTCOT1_Exit(ByVal Cancel As Boolean)
        If TXTCOT1.Text <> "" Then
            TXTCOT1.Text = Format(Val(TXTCOT1.Text), "0.00")
            TXT = ""
            For I = 1 To Len(TXTCOT1.Text)
                If Mid(TXTCOT1.Text, I, 1) = "," Then
                    TXT = TXT & "."
                Else
                    TXT = TXT & Mid(TXTCOT1.Text, I, 1)
                End If
            Next
            TXTCOT1.Text = TXT
        End If
    End Sub

    Private Sub TXTENGE_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTENGE.TextChanged
        If TXTENGE.Text <> "" Then FLAGSALVAR = True
    End Sub
    ''' <summary>
    ''' Same normalization as TXTCOT1_Exit, applied to TXTENGE.
    ''' </summary>
    Private Sub TXTENGE_Exit(ByVal Cancel As Boolean)
        If TXTENGE.Text <> "" Then
            TXTENGE.Text = Format(Val(TXTENGE.Text), "0.00")
            TXT = ""
            For I = 1 To Len(TXTENGE.Text)
                If Mid(TXTENGE.Text, I, 1) = "," Then
                    TXT = TXT & "."
                Else
                    TXT = TXT & Mid(TXTENGE.Text, I, 1)
                End If
            Next
            TXTENGE.Text = TXT
        End If
    End Sub

    Private Sub TXTDIMA_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTDIMA.TextChanged
        If TXTDIMA.Text <> "" Then FLAGSALVAR = True
    End Sub

    Private Sub TXTNAIN_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTNAIN.TextChanged
        If TXTNAIN.Text <> "" Then FLAGSALVAR = True
    End Sub
    ''' <summary>
    ''' Uppercasing comes first so the words SECO and NFE survive as typed. Any other entry becomes
    ''' number text, and only its first five characters are kept. For example, 123.45 formats as
    ''' "123,45" under a comma culture and ends as "123.4".
    ''' </summary>
    Private Sub TXTNAIN_Exit(ByVal Cancel As Boolean)
        If TXTNAIN.Text <> "" Then
            TXTNAIN.Text = StrConv(TXTNAIN.Text, VbStrConv.Uppercase)
            If TXTNAIN.Text <> "SECO" And TXTNAIN.Text <> "NFE" Then
                ' Val reads no comma, so "3,5" becomes 3 and the field ends as "3.00".
                TXTNAIN.Text = Format(Val(TXTNAIN.Text), "0.00")
                TXT = ""
                For I = 1 To 5
                    If Mid(TXTNAIN.Text, I, 1) = "," Then
                        TXT = TXT & "."
                    Else
                        TXT = TXT & Mid(TXTNAIN.Text, I, 1)
                    End If
                Next
                TXTNAIN.Text = TXT
            End If
        End If
    End Sub

    Private Sub TXTNAINDH_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTNAINDH.TextChanged
        If TXTNAINDH.Text <> "" Then FLAGSALVAR = True
    End Sub

    Private Sub TXTNAFI_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTNAFI.TextChanged
        If TXTNAFI.Text <> "" Then FLAGSALVAR = True
    End Sub
    ''' <summary>
    ''' Same rules as TXTNAIN_Exit, applied to TXTNAFI.
    ''' </summary>
    Private Sub TXTNAFI_Exit(ByVal Cancel As Boolean)
        If TXTNAFI.Text <> "" Then
            TXTNAFI.Text = StrConv(TXTNAFI.Text, VbStrConv.Uppercase)
            If TXTNAFI.Text <> "SECO" And TXTNAFI.Text <> "NFE" Then
                TXTNAFI.Text = Format(Val(TXTNAFI.Text), "0.00")
                TXT = ""
                For I = 1 To 5
                    If Mid(TXTNAFI.Text, I, 1) = "," Then
                        TXT = TXT & "."
                    Else
                        TXT = TXT & Mid(TXTNAFI.Text, I, 1)
                    End If
                Next
                TXTNAFI.Text = TXT
            End If
        End If
    End Sub

    Private Sub TXTNAFIDH_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTNAFIDH.TextChanged
        If TXTNAFIDH.Text <> "" Then FLAGSALVAR = True
    End Sub

    Private Sub TXTDENU_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTDENU.TextChanged
        If TXTDENU.Text <> "" Then FLAGSALVAR = True
    End Sub
    Private Sub TXTDENU_Exit(ByVal Cancel As Boolean)
        If TXTDENU.Text <> "" Then TXTDENU.Text = Format(TXTDENU.Text, "00")
    End Sub

    Private Sub TXTDEST_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTDEST.TextChanged
        If TXTDEST.Text <> "" Then FLAGSALVAR = True
    End Sub

    Private Sub TXTELC1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTELC1.TextChanged
        If TXTELC1.Text <> "" Then FLAGSALVAR = True
    End Sub

    Private Sub TXTELC2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTELC2.TextChanged
        If TXTELC2.Text <> "" Then FLAGSALVAR = True
    End Sub

    Private Sub TXTELC3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTELC3.TextChanged
        If TXTELC3.Text <> "" Then FLAGSALVAR = True
    End Sub
    Private Sub TXTREFE_Exit(ByVal Cancel As Boolean)

        ' There is no empty check, so a blank field becomes "0000". "12" becomes "0012", and
        ' longer numbers keep all their digits because "0000" sets only a minimum width.
        TXTREFE.Text = Format(Val(TXTREFE.Text), "0000")
    End Sub
    Private Sub TXTCOMEN_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTCOMEN.TextChanged
        If TXTCOMEN.Text <> "" Then FLAGSALVAR = True
    End Sub
    ''' <summary>
    ''' Saves the material row typed in the lower fields. FLAGINS starts True, meaning insert, and
    ''' is cleared when an existing row is updated instead.
    ''' </summary>
    Private Sub CMDOKM_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDOKM.Click
        FLAGINS = True
        If NM > 0 Then
            For I = 1 To NM
                ' The match is on text, not on numeric value. It works because TXTPROF1S is always
                ' normalized to the "00.00" shape. Column 2 holds TXTPROF2S, columns 3 to 6 hold
                ' LMN entries, 13 to 16 hold LMC entries, and 7 to 9 hold notes.
                If TXTPROF1S.Text = MATERIAL(I, 1) Then
                    FLAGINS = False
                    MATERIAL(I, 1) = TXTPROF1S.Text
                    MATERIAL(I, 2) = TXTPROF2S.Text
                    MATERIAL(I, 3) = LMN(ILM1)
                    MATERIAL(I, 4) = LMN(ILM2)
                    MATERIAL(I, 5) = LMN(ILM3)
                    MATERIAL(I, 6) = LMN(ILM4)
                    MATERIAL(I, 13) = LMC(ILM1)
                    MATERIAL(I, 14) = LMC(ILM2)
                    MATERIAL(I, 15) = LMC(ILM3)
                    MATERIAL(I, 16) = LMC(ILM4)
                    If FLAGGEO = True Then
                        MATERIAL(I, 7) = TXTTEXTO1.Text
                        MATERIAL(I, 8) = TXTTEXTO2.Text
                        MATERIAL(I, 9) = TXTTEXTO3.Text
                    Else
                        MATERIAL(I, 7) = TXTTEXTO.Text
                    End If
                    ' ILBM is the zero-based list position of row I. If several rows share the
                    ' depth text, the last one wins.
                    ILBM = I - 1
                End If
            Next
        End If
        ' An empty depth neither updates nor inserts, but the list refresh and field clearing
        ' below still run.
        If TXTPROF1S.Text = "" Then FLAGINS = False
        If FLAGINS = True Then
            I = 1
            K = 1
            ' Copies rows with a smaller numeric depth first, which keeps the table ascending.
            ' With depths 02.00 and 05.00 and a new 03.00, one row is copied, ILBM becomes 1 and
            ' the new row lands at position 2.
            Do While Val(TXTPROF1S.Text) > Val(MATERIAL(I, 1)) And I <= NM
                For J = 1 To 16
                    MATERIALV(K, J) = MATERIAL(I, J)
                Next
                I = I + 1
                K = K + 1
            Loop
            ILBM = K - 1
            MATERIALV(I, 1) = TXTPROF1S.Text
            MATERIALV(I, 2) = TXTPROF2S.Text
            MATERIALV(I, 3) = LMN(ILM1)
            MATERIALV(I, 4) = LMN(ILM2)
            MATERIALV(I, 5) = LMN(ILM3)
            MATERIALV(I, 6) = LMN(ILM4)
            MATERIALV(I, 13) = LMC(ILM1)
            MATERIALV(I, 14) = LMC(ILM2)
            MATERIALV(I, 15) = LMC(ILM3)
            MATERIALV(I, 16) = LMC(ILM4)
            If FLAGGEO = True Then
                MATERIALV(I, 7) = TXTTEXTO1.Text
                MATERIALV(I, 8) = TXTTEXTO2.Text
                MATERIALV(I, 9) = TXTTEXTO3.Text
            Else
                MATERIALV(I, 7) = TXTTEXTO.Text
            End If
            K = K + 1
            ' The remaining rows follow, each one slot later than before.
            Do Until I > NM
                For J = 1 To 16
                    MATERIALV(K, J) = MATERIAL(I, J)
                Next
                I = I + 1
                K = K + 1
            Loop
            ' Columns 10 to 12 are not written here, but they move with their rows through
            ' MATERIALV.
            NM = NM + 1
            For I = 1 To NM
                For J = 1 To 16
                    MATERIAL(I, J) = MATERIALV(I, J)
                Next
            Next
        End If
        Call SUBLBMATERIAL()
        ' ILBM is set only by the branches above, so an empty depth reuses the earlier value.
        LBMATERIAL.SelectedIndex = ILBM
        TXTPROF1S.Focus()
        TXTPROF1S.Text = ""
        TXTPROF2S.Text = ""
        ComboBox1.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
        ComboBox4.Text = ""
        TXTTEXTO1.Text = ""
        TXTTEXTO2.Text = ""
        TXTTEXTO3.Text = ""
        TXTTEXTO.Text = ""
        FLAGSALVAR = True
    End Sub
    ''' <summary>
    ''' Removes the row at position ILBM + 1. The SelectedIndex test only checks that something is
    ''' selected; the row chosen comes from ILBM.
    ''' </summary>
    Private Sub CMDDELM_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDDELM.Click
        If LBMATERIAL.SelectedIndex > -1 Then
            K = 1
            For I = 1 To NM
                If ILBM <> I - 1 Then
                    For J = 1 To 16
                        MATERIALV(K, J) = MATERIAL(I, J)
                    Next
                    K = K + 1
                End If
            Next
            NM = NM - 1
            ' If the last row was removed, the selection steps back one. For example, NM 3 with
            ' ILBM 2 gives NM 2 and ILBM 1. Deleting the only row leaves ILBM at -1, which means
            ' no selection.
            If ILBM = NM Then ILBM = ILBM - 1
            For I = 1 To NM
                For J = 1 To 16
                    MATERIAL(I, J) = MATERIALV(I, J)
                Next
            Next
        End If
        Call SUBLBMATERIAL()
        LBMATERIAL.SelectedIndex = ILBM
        TXTPROF1S.Focus()
        TXTPROF1S.Text = ""
        TXTPROF2S.Text = ""
        ComboBox1.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
        ComboBox4.Text = ""
        TXTTEXTO1.Text = ""
        TXTTEXTO2.Text = ""
        TXTTEXTO3.Text = ""
        TXTTEXTO.Text = ""
        FLAGSALVAR = True
    End Sub

    ''' <summary>
    ''' Replacing commas before Val lets either decimal mark be typed: "3,5" becomes 3.5, then
    ''' "03.50". The five-character loop cuts values of 100 or more, so 123.4 gives "123.4" from
    ''' "123,40".
    ''' </summary>
    Private Sub TXTPROF1S_LostFocus(sender As Object, e As EventArgs) Handles TXTPROF1S.LostFocus
        If TXTPROF1S.Text <> "" Then
            TXTPROF1S.Text = Format(Val(TXTPROF1S.Text.Replace(",", ".")), "00.00")
            TXT = ""
            For I = 1 To 5
                If Mid(TXTPROF1S.Text, I, 1) = "," Then
                    TXT = TXT & "."
                Else
                    TXT = TXT & Mid(TXTPROF1S.Text, I, 1)
                End If
            Next
            TXTPROF1S.Text = TXT
        End If
    End Sub
    Private Sub TXTPROF1S_Exit(ByVal Cancel As Boolean)
        If TXTPROF1S.Text <> "" Then
            TXTPROF1S.Text = Format(Val(TXTPROF1S.Text.Replace(",", ".")), "00.00")
            TXT = ""
            For I = 1 To 5
                If Mid(TXTPROF1S.Text, I, 1) = "," Then
                    TXT = TXT & "."
                Else
                    TXT = TXT & Mid(TXTPROF1S.Text, I, 1)
                End If
            Next
            TXTPROF1S.Text = TXT
        End If
    End Sub
    Private Sub TXTPROF2S_LostFocus(sender As Object, e As EventArgs) Handles TXTPROF2S.LostFocus
        If TXTPROF2S.Text <> "" Then
            TXTPROF2S.Text = Format(Val(TXTPROF2S.Text.Replace(",", ".")), "00.00")
            TXT = ""
            For I = 1 To 5
                If Mid(TXTPROF2S.Text, I, 1) = "," Then
                    TXT = TXT & "."
                Else
                    TXT = TXT & Mid(TXTPROF2S.Text, I, 1)
                End If
            Next
            TXTPROF2S.Text = TXT
            ' Starts the default chain: each combo box's Leave handler fills the next empty one
            ' with its first item.
            If ComboBox1.Text = "" Then ComboBox1.SelectedIndex = 0
            ' Equal top and bottom depths mark the end of the borehole. The note is filled only if
            ' it is empty, in the note box that FLAGGEO selects.
            If TXTPROF2S.Text = TXTPROF1S.Text Then
                If FLAGGEO = True Then
                    If TXTTEXTO1.Text = "" Then TXTTEXTO1.Text = "LIMITE DA SONDAGEM"
                Else
                    If TXTTEXTO.Text = "" Then TXTTEXTO.Text = "LIMITE DA SONDAGEM"
                End If
            End If
        End If
    End Sub
    Private Sub TXTPROF2S_Exit(ByVal Cancel As Boolean)
        If TXTPROF2S.Text <> "" Then
            TXTPROF2S.Text = Format(Val(TXTPROF2S.Text.Replace(",", ".")), "00.00")
            TXT = ""
            For I = 1 To 5
                If Mid(TXTPROF2S.Text, I, 1) = "," Then
                    TXT = TXT & "."
                Else
                    TXT = TXT & Mid(TXTPROF2S.Text, I, 1)
                End If
            Next
            TXTPROF2S.Text = TXT
            If ComboBox1.Text = "" Then ComboBox1.SelectedIndex = 0
            If TXTPROF2S.Text = TXTPROF1S.Text Then
                If FLAGGEO = True Then
                    If TXTTEXTO1.Text = "" Then TXTTEXTO1.Text = "LIMITE DA SONDAGEM"
                Else
                    If TXTTEXTO.Text = "" Then TXTTEXTO.Text = "LIMITE DA SONDAGEM"
                End If
            End If
        End If
    End Sub
    Private Sub ComboBox0_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox0.SelectedIndexChanged
        ' Replaces the shown text with the TIPOREL entry at the same index.
        ComboBox0.Text = TIPOREL(ComboBox0.SelectedIndex)
    End Sub
    Private Sub ComboBox1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox1.TextChanged
        ' ILM1 is read by CMDOKM as an index into LMN and LMC. When nothing is selected it is -1
        ' and TXTHT1 keeps its old value.
        ILM1 = ComboBox1.SelectedIndex
        If ILM1 > -1 Then TXTHT1 = LMN(ILM1)
    End Sub
    Private Sub COMBOBOX1_Exit() Handles ComboBox1.Leave
        If ComboBox2.Text = "" Then ComboBox2.SelectedIndex = 0

    End Sub
    Private Sub ComboBox2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox2.TextChanged
        ILM2 = ComboBox2.SelectedIndex
        If ILM2 > -1 Then TXTHT2 = LMN(ILM2)
    End Sub
    Private Sub COMBOBOX2_Exit() Handles ComboBox2.Leave
        If ComboBox3.Text = "" Then ComboBox3.SelectedIndex = 0
    End Sub
    Private Sub ComboBox3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox3.TextChanged
        ILM3 = ComboBox3.SelectedIndex
        If ILM3 > -1 Then TXTHT3 = LMN(ILM3)
    End Sub
    Private Sub COMBOBOX3_Exit() Handles ComboBox3.Leave
        If ComboBox4.Text = "" Then ComboBox4.SelectedIndex = 0
    End Sub
    Private Sub ComboBox4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox4.TextChanged
        ILM4 = ComboBox4.SelectedIndex

        If ILM4 > -1 Then TXTHT4 = LMN(ILM4)

    End Sub
    ''' <summary>
    ''' Same update-or-insert scheme as CMDOKM, but for the GOLPES table. The key is TXTPROFS, NG
    ''' counts the rows and ILB holds the zero-based position to select.
    ''' </summary>
    Private Sub CMDOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDOK.Click
        FLAGINS = True
        If NG > 0 Then
            For I = 1 To NG
                If TXTPROFS.Text = GOLPES(I, 1) Then
                    FLAGINS = False
                    GOLPES(I, 1) = TXTPROFS.Text
                    ' Padding gives two-character counts, so "7" is stored as "07"; longer text is
                    ' left as is.
                    GOLPES(I, 2) = TXTGO1S.Text.PadLeft(2, "0"c)
                    GOLPES(I, 3) = TXTCA1S.Text.PadLeft(2, "0"c)
                    GOLPES(I, 4) = TXTGO2S.Text.PadLeft(2, "0"c)
                    GOLPES(I, 5) = TXTCA2S.Text.PadLeft(2, "0"c)
                    GOLPES(I, 6) = TXTGO3S.Text.PadLeft(2, "0"c)
                    GOLPES(I, 7) = TXTCA3S.Text.PadLeft(2, "0"c)
                    ILB = I - 1
                End If
            Next
        End If
        If TXTPROFS.Text = "" Then FLAGINS = False
        If FLAGINS = True Then
            I = 1
            K = 1
            ' Orders by numeric depth, as in CMDOKM. The new row's position is K, and ILB = K - 1
            ' is its list index.
            Do While Val(TXTPROFS.Text) > Val(GOLPES(I, 1)) And I <= NG
                For J = 1 To 7
                    GOLPESV(K, J) = GOLPES(I, J)
                Next
                I = I + 1
                K = K + 1
            Loop
            ILB = K - 1
            ' The inserted row takes the field texts exactly as typed.
            GOLPESV(K, 1) = TXTPROFS.Text
            GOLPESV(K, 2) = TXTGO1S.Text
            GOLPESV(K, 3) = TXTCA1S.Text
            GOLPESV(K, 4) = TXTGO2S.Text
            GOLPESV(K, 5) = TXTCA2S.Text
            GOLPESV(K, 6) = TXTGO3S.Text
            GOLPESV(K, 7) = TXTCA3S.Text
            K = K + 1
            Do Until I > NG
                For J = 1 To 7
                    GOLPESV(K, J) = GOLPES(I, J)
                Next
                I = I + 1
                K = K + 1
            Loop
            NG = NG + 1
            For I = 1 To NG
                For J = 1 To 7
                    GOLPES(I, J) = GOLPESV(I, J)
                Next
            Next
        End If

        ' The list is rebuilt from all NG rows each time, with columns joined by fixed runs of
        ' spaces so that they line up.
        LBGOLPES.Items.Clear()
        For I = 1 To NG
            LBGOLPES.Items.Add(GOLPES(I, 1) & "    " & GOLPES(I, 2) & "    " & GOLPES(I, 3) & "       " & GOLPES(I, 4) & "    " & GOLPES(I, 5) & "        " & GOLPES(I, 6) & "    " & GOLPES(I, 7))
        Next
        LBGOLPES.SelectedIndex = ILB
        TXTPROFS.Focus()
        TXTPROFS.Text = ""
        TXTGO1S.Text = ""
        TXTCA1S.Text = ""
        TXTGO2S.Text = ""
        TXTCA2S.Text = ""
        TXTGO3S.Text = ""
        TXTCA3S.Text = ""
        FLAGSALVAR = True
    End Sub


End Class
