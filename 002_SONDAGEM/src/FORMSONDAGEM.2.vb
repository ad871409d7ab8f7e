' Edits one boring log inside AutoCAD on a form with three switchable frames: header fields, a
' table of GOLPES rows (a depth and three two-column value pairs) and a table of MATERIAL layers.
' NG and NM count the filled rows, which are 1-based, and ILB and ILBM hold the 0-based list
' selections. CMDSALVARDADOS writes everything to a fixed-layout text file and CMDABRIRDADOS
' parses that layout back, so the two must change together. FLAGSALVAR marks unsaved edits: CMDDEL
' sets it, a successful save or open clears it, and open, draw and exit offer to save while it is
' set. On load, LERARQDAT reads settings from the file named by USERS4, and each closing button
' writes an action code back to that file through GRAVARARQDAT.
Option Compare Text
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices.TransactionManager
Imports Autodesk.AutoCAD.Windows
Imports acApp = Autodesk.AutoCAD.ApplicationServices.Core.Application
Imports acDocMgd = Autodesk.AutoCAD.ApplicationServices.Document
Partial Friend Class FormSONDAGEM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the selected GOLPES row by copying every other row, in order, into GOLPESV and then
    ''' copying the compacted rows back. For example, with NG = 3 and ILB = 1, rows 1 and 3 become
    ''' rows 1 and 2, NG becomes 2, and the selection stays at index 1, which is now the row that
    ''' followed the deleted one. If the last row is deleted, ILB steps back by one. If the only row
    ''' is deleted, ILB drops to -1.
    ''' </summary>
    Private Sub CMDDEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDDEL.Click
        IF LBGOLPES.SelectedIndex > -1 THEN
            K = 1

            For i = 1 To NG
                ' ILB is 0-based, so list index ILB corresponds to array row ILB + 1. That row is
                ' the one skipped.
                If ILB <> i - 1 Then
                    For j = 1 To 7
                        GOLPESV(K, j) = GOLPES(i, j)
                    Next
                    K = K + 1
                End If
            Next

            NG = NG - 1
            If ILB = NG Then
                ILB = ILB - 1
            End If

            For i = 1 To NG
                For j = 1 To 7
                    GOLPES(i, j) = GOLPESV(i, j)
                Next
            Next
        End If

        ' The list is rebuilt even when nothing was selected. It uses the same spacing as the
        ' rebuild in CMDABRIRDADOS.
        LBGOLPES.Items.Clear()

        For i = 1 To NG
            LBGOLPES.Items.Add(GOLPES(i, 1) + "    " + GOLPES(i, 2) + "    " + GOLPES(i, 3) + "       " + GOLPES(i, 4) + "    " + GOLPES(i, 5) + "        " + GOLPES(i, 6) + "    " + GOLPES(i, 7))
        Next
        ' Setting the selection fires LBGOLPES_SelectedIndexChanged, which fills the edit boxes
        ' from the row. The boxes are then blanked below, so after a delete they are empty rather
        ' than showing the newly selected row.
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
    ''' <summary>
    ''' Normalises the depth to two decimals. A comma is accepted as input because it is replaced
    ''' before Val. Format follows the current culture and may emit a comma again, so the loop turns
    ''' any comma back into a dot and keeps only the first five characters. For example, "3,5"
    ''' becomes 3.5, then "03,50", then "03.50". A value of 100 or more, such as "123.40", is cut to
    ''' "123.4".
    ''' </summary>
    Private Sub TXTPROFS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTPROFS.LostFocus
        If TXTPROFS.Text <> "" Then
            TXTPROFS.Text = Format(Val(TXTPROFS.Text.Replace(",", ".")), "00.00")
            TXT = ""
            For I = 1 To 5
                If Mid(TXTPROFS.Text, I, 1) = "," Then
                    TXT = TXT & "."
                Else
                    TXT = TXT & Mid(TXTPROFS.Text, I, 1)
                End If
            Next I
            TXTPROFS.Text = TXT
        End If
    End Sub
    ''' <summary>
    ''' Performs the same normalisation as TXTPROFS_LostFocus but has no Handles clause.
    ''' </summary>
    Private Sub TXTPROFS_Exit(ByVal Cancel As Boolean)
        If TXTPROFS.Text <> "" Then
            TXTPROFS.Text = Format(Val(TXTPROFS.Text.Replace(",", ".")), "00.00")
            TXT = ""
            For I = 1 To 5
                If Mid(TXTPROFS.Text, I, 1) = "," Then
                    TXT = TXT & "."
                Else
                    TXT = TXT & Mid(TXTPROFS.Text, I, 1)
                End If
            Next I
            TXTPROFS.Text = TXT
        End If
    End Sub
    ''' <summary>
    ''' Uppercases the text and zero-pads it to two characters, so "5" becomes "05". An empty box
    ''' becomes two spaces, which trim to nothing, so in that case the paired box does not receive
    ''' its default of "15".
    ''' </summary>
    Private Sub TXTGO1S_Exit(ByVal Cancel As Boolean)
        If TXTGO1S.Text = "" Then TXTGO1S.Text = "  "
        TXTGO1S.Text = StrConv(TXTGO1S.Text, VbStrConv.Uppercase)
        TXTGO1S.Text = TXTGO1S.Text.PadLeft(2, "0"c)
        If Trim(TXTGO1S.Text) <> "" And Trim(TXTCA1S.Text) = "" Then TXTCA1S.Text = "15"
    End Sub
    ''' <summary>
    ''' Same as the first pair, but without uppercasing.
    ''' </summary>
    Private Sub TXTGO2S_Exit(ByVal Cancel As Boolean)
        If TXTGO2S.Text = "" Then TXTGO2S.Text = "  "
        TXTGO2S.Text = TXTGO2S.Text.PadLeft(2, "0"c)
        If Trim(TXTGO2S.Text) <> "" And Trim(TXTCA2S.Text) = "" Then TXTCA2S.Text = "15"
    End Sub
    Private Sub TXTGO3S_Exit(ByVal Cancel As Boolean)
        If TXTGO3S.Text = "" Then TXTGO3S.Text = "  "
        TXTGO3S.Text = TXTGO3S.Text.PadLeft(2, "0"c)
        If Trim(TXTGO3S.Text) <> "" And Trim(TXTCA3S.Text) = "" Then TXTCA3S.Text = "15"
    End Sub
    ''' <summary>
    ''' Pads the second field of a pair to two characters with zeros. An empty box becomes two
    ''' spaces.
    ''' </summary>
    Private Sub TXTCA1S_Exit(ByVal Cancel As Boolean)
        If TXTCA1S.Text = "" Then TXTCA1S.Text = "  "
        TXTCA1S.Text = TXTCA1S.Text.PadLeft(2, "0"c)
    End Sub
    Private Sub TXTCA2S_Exit(ByVal Cancel As Boolean)
        If TXTCA2S.Text = "" Then TXTCA2S.Text = "  "
        TXTCA2S.Text = TXTCA2S.Text.PadLeft(2, "0"c)
    End Sub
    Private Sub TXTCA3S_Exit(ByVal Cancel As Boolean)
        If TXTCA3S.Text = "" Then TXTCA3S.Text = "  "
        TXTCA3S.Text = TXTCA3S.Text.PadLeft(2, "0"c)
    End Sub
    ''' <summary>
    ''' Enter (character 13) moves focus to the next control, just as Tab would. The other KeyPress
    ''' handlers below do the same for their boxes.
    ''' </summary>
    Private Sub TXTPROFS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXTPROFS.KeyPress

        If e.KeyChar = ChrW(13) Then
            ProcessTabKey(True)
        End If

    End Sub
    Private Sub TXTGO1S_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXTGO1S.KeyPress

        If e.KeyChar = ChrW(13) Then
            ProcessTabKey(True)
        End If
    End Sub
    ''' <summary>
    ''' Fills in the default "15" when the box is entered empty. Selecting all of the text means
    ''' that typing replaces the default rather than appending to it.
    ''' </summary>
    Private Sub TXTCA1S_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTCA1S.Enter
        If TXTCA1S.Text = "" Then TXTCA1S.Text = "15"
        TXTCA1S.SelectAll()
    End Sub
    Private Sub TXTCA1S_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXTCA1S.KeyPress

        If e.KeyChar = ChrW(13) Then
            ProcessTabKey(True)
        End If

    End Sub
    Private Sub TXTGO2S_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXTGO2S.KeyPress

        If e.KeyChar = ChrW(13) Then
            ProcessTabKey(True)
        End If
    End Sub
    Private Sub TXTCA2S_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTCA2S.Enter
        If TXTCA2S.Text = "" Then TXTCA2S.Text = "15"
        TXTCA2S.SelectAll()
    End Sub
    Private Sub TXTCA2S_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXTCA2S.KeyPress

        If e.KeyChar = ChrW(13) Then
            ProcessTabKey(True)
        End If

    End Sub
    Private Sub TXTGO3S_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXTGO3S.KeyPress

        If e.KeyChar = ChrW(13) Then
            ProcessTabKey(True)
        End If

    End Sub
    Private Sub TXTCA3S_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTCA3S.Enter
        If TXTCA3S.Text = "" Then TXTCA3S.Text = "15"
        TXTCA3S.SelectAll()
    End Sub
    Private Sub TXTCA3S_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXTCA3S.KeyPress

        If e.KeyChar = ChrW(13) Then
            ProcessTabKey(True)
        End If

    End Sub
    ''' <summary>
    ''' Loads the selected row into the seven edit boxes. Column 1 is the depth, and columns 2 to 7
    ''' are the three pairs in box order.
    ''' </summary>
    Private Sub LBGOLPES_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LBGOLPES.SelectedIndexChanged
        ILB = LBGOLPES.SelectedIndex
        I = ILB + 1

        TXTPROFS.Text = GOLPES(I, 1)
        TXTGO1S.Text = GOLPES(I, 2)
        TXTCA1S.Text = GOLPES(I, 3)
        TXTGO2S.Text = GOLPES(I, 4)
        TXTCA2S.Text = GOLPES(I, 5)
        TXTGO3S.Text = GOLPES(I, 6)
        TXTCA3S.Text = GOLPES(I, 7)

    End Sub
    Private Sub LBMATERIAL_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LBMATERIAL.SelectedIndexChanged
        ' Same as LBGOLPES: ILBM is 0-based, MATERIAL rows 1-based. The combo text comes back
        ' from the short name in columns 3-6.
        ILBM = LBMATERIAL.SelectedIndex
        I = ILBM + 1
        If ILBM > -1 Then
            TXTPROF1S.Text = MATERIAL(I, 1)
            TXTPROF2S.Text = MATERIAL(I, 2)
            ComboBox1.Text = LMC(SUBIMATERIAL(MATERIAL(I, 3)))
            ComboBox2.Text = LMC(SUBIMATERIAL(MATERIAL(I, 4)))
            ComboBox3.Text = LMC(SUBIMATERIAL(MATERIAL(I, 5)))
            ComboBox4.Text = LMC(SUBIMATERIAL(MATERIAL(I, 6)))
            ' In the three-text layout, columns 7 to 9 each have their own box. Otherwise only
            ' column 7 is shown.
            If FLAGGEO = True Then
                TXTTEXTO1.Text = MATERIAL(I, 7)
                TXTTEXTO2.Text = MATERIAL(I, 8)
                TXTTEXTO3.Text = MATERIAL(I, 9)
            Else
                TXTTEXTO.Text = MATERIAL(I, 7)
            End If
        End If
    End Sub
    Private Sub SONDAGEM_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' These AutoCAD user string variables carry paths between this form and the code that
        ' starts it. XARQDAT must be read before LERARQDAT runs below, because that method opens
        ' the file XARQDAT names.
        XDRV = acApp.GetSystemVariable("USERS1")
        XARQREF = acApp.GetSystemVariable("USERS2")
        XDRVT = acApp.GetSystemVariable("USERS3")
        XARQDAT = acApp.GetSystemVariable("USERS4")

        With Me
            Frame1.Visible = True
            Frame2.Visible = False
            Frame3.Visible = False

            CMDFR1.Enabled = False
            CMDFR2.Enabled = True
            CMDFR3.Enabled = True
        End With

        ' Starts with empty tables and no selection. Both counters and both selection indexes are
        ' reset here.
        NG = 0 : ILB = -1
        NM = 0 : ILBM = -1

        ' LMC holds the names shown in the combo boxes. LMN holds six-character short names at the
        ' same indexes, for example index 6 pairs "ORGANICO" with "ORGANI". Index 0 means no
        ' material.
        LMC(0) = "NENHUM" : LMN(0) = "NENHUM"
        LMC(1) = "ATERRO" : LMN(1) = "ATERRO"
        LMC(2) = "ARGILA" : LMN(2) = "ARGILA"
        LMC(3) = "AREIA1" : LMN(3) = "AREIA1"
        LMC(4) = "AREIA2" : LMN(4) = "AREIA2"
        LMC(5) = "SILTE" : LMN(5) = "SILTE1"
        LMC(6) = "ORGANICO" : LMN(6) = "ORGANI"
        LMC(7) = "CONCRETO" : LMN(7) = "CONCRE"
        LMC(8) = "RESIDUAL" : LMN(8) = "RESIDU"
        LMC(9) = "FRAGMENTOS" : LMN(9) = "FRAGME"
        LMC(10) = "PEDREGULHOS" : LMN(10) = "PEDREG"

        ComboBox1.Items.AddRange(LMC)
        ComboBox2.Items.AddRange(LMC)
        ComboBox3.Items.AddRange(LMC)
        ComboBox4.Items.AddRange(LMC)
        ComboBox0.DataSource = TIPOREL
        ComboBox0.SelectedIndex = 0

        ' LERARQDAT sets XNOME and XARQTXT, and the caption lines that follow use both, so this
        ' call must come first.
        LERARQDAT()

        FRMSONDAGEM.Text = XARQTXT
        Text = XNOME + " * SONDAGEM" + INFORMAFW()

        ' This XNOME value switches on FLAGGEO and the three-box text layout. FLAGGEO also changes
        ' the file format, because save writes, and open expects, two extra lines per layer.
        If XNOME = "BELSANEX" Then
            FLAGGEO = True
            TXTTEXTO.Visible = False
            TXTTEXTO.Enabled = False
            TXTTEXTO1.Visible = True
            TXTTEXTO1.Enabled = True
            TXTTEXTO2.Visible = True
            TXTTEXTO2.Enabled = True
            TXTTEXTO3.Visible = True
            TXTTEXTO3.Enabled = True

        Else
            FLAGGEO = False
            TXTTEXTO.Visible = True
            TXTTEXTO.Enabled = True

            TXTTEXTO1.Visible = False
            TXTTEXTO1.Enabled = False
            TXTTEXTO2.Visible = False
            TXTTEXTO2.Enabled = False
            TXTTEXTO3.Visible = False
            TXTTEXTO3.Enabled = False
        End If

        ' Cleared last, after all the control setup above, so a freshly loaded form has nothing to
        ' save.
        FLAGSALVAR = False

    End Sub
    ''' <summary>
    ''' The three CMDFR buttons act as tabs. Each one shows its own frame, hides the other two, and
    ''' disables itself so the visible frame's button cannot be pressed again.
    ''' </summary>
    Private Sub CMDFR1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDFR1.Click
        With Me
            Frame1.Visible = True
            Frame2.Visible = False
            Frame3.Visible = False

            CMDFR1.Enabled = False
            CMDFR2.Enabled = True
            CMDFR3.Enabled = True
        End With

    End Sub
    Private Sub CMDFR2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDFR2.Click
        With Me
            Frame1.Visible = False
            Frame2.Visible = True
            Frame3.Visible = False

            CMDFR1.Enabled = True
            CMDFR2.Enabled = False
            CMDFR3.Enabled = True

        End With

    End Sub
    Private Sub CMDFR3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDFR3.Click
        With Me
            Frame1.Visible = False
            Frame2.Visible = False
            Frame3.Visible = True
            CMDFR1.Enabled = True
            CMDFR2.Enabled = True
            CMDFR3.Enabled = False

        End With

    End Sub
    Private Sub CMDSALVARDADOS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDSALVARDADOS.Click
        Dim GO0, GO1, CA1, GO2, CA2, GO3, CA3 As Object

        ' The host's variables are updated before any file work is done. This means they are
        ' written even when the save dialog is later cancelled.
        acApp.SetSystemVariable("USERS2", XARQREF)
        acApp.SetSystemVariable("USERS4", XARQDAT)
        acApp.SetSystemVariable("USERI5", XTIPO)

        ' A form with no file name yet asks for one. The suggestion is made from the reference and
        ' the boring number, for example "R1-SP-01". Cancelling leaves XARQTXT empty, which leads
        ' to the message at the end.
        If XARQTXT = "" Then

            With SaveFileDialog1
                .Title = "Selecione Arquivo de Sondagem..."
                .Filter = "Arquivo de Sondagem (*.txt) |*.txt"

                If XARQTXT = "" Then
                    XARQTXT = Me.TXTREFE.Text & "-" & Me.TXTNFUR.Text
                End If
                .FileName = XARQTXT

                If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    XARQTXT = .FileName
                Else
                    XARQTXT = ""
                End If
            End With
        End If

        If XARQTXT <> "" Then

            FRMSONDAGEM.Text = XARQTXT
            Text = XNOME + " * BOLETIM DE SONDAGEM"

            FileOpen(2, XARQTXT, OpenMode.Output)

            ' Each label is 24 characters wide, so every value starts at the same column.
            LI(1) = "RELATÓRIO............ = "
            LI(2) = "CLIENTE ............. = "
            LI(3) = "ENDERECO DA OBRA .... = "
            LI(4) = "BAIRRO/CIDADE/ESTADO  = "
            LI(5) = "MODELO DE RELATORIO....."
            LI(6) = "NUMERO DO FURO ...... = "
            LI(7) = "DATA ................ = "
            LI(8) = "COTA ................ = "
            LI(9) = "REVESTIMENTO ........ = "
            LI(10) = "NIVEL DE AGUA INICIAL = "
            LI(11) = "NIVEL DE AGUA FINAL   = "
            LI(12) = "NUMERO DO DESENHO ... = "
            LI(13) = "DESENHISTA .......... = "
            LI(14) = "ENSAIO DE LAVAGEM.123 = "
            LI(15) = "DATA NA FIM SONDAGEM. = "
            LI(16) = "HORA - NA 1.......... = "
            LI(17) = "HORA - NA 2.......... = "
            LI(18) = "HORA - NA 3.......... = "
            LI(19) = "HORA - NA 4.......... = "
            LI(20) = "COMENTARIOS.......... = "

            LINHA(1) = LI(1) & TXTREFE.Text
            LINHA(2) = LI(2) & TXTCLIE.Text
            LINHA(3) = LI(3) & TXTENDR.Text
            LINHA(4) = LI(4) & TXTBCES.Text

            LINHA(5) = LI(5) & ComboBox0.Text

            LINHA(6) = LI(6) & TXTNFUR.Text
            ' The two date boxes are joined with "-", and open splits them at the first hyphen.
            ' The first box must therefore not contain a hyphen of its own.
            LINHA(7) = LI(7) & Me.TXTDIMA.Text & "-" & Me.TXTDTMA.Text
            LINHA(8) = LI(8) & TXTCOT1.Text
            LINHA(9) = LI(9) & Me.TXTENGE.Text

            ' Fixed-width fields: 10 characters for the level and 20 for the date/hour, which open
            ' reads back as columns 1 to 10 and 11 to 30. PadRight does not truncate, so a longer
            ' value pushes the next field out of place.
            LINHA(10) = LI(10) & Me.TXTNAIN.Text.PadRight(10, " "c)
            LINHA(10) = LINHA(10) & Me.TXTNAINDH.Text.PadRight(20, " "c)


            LINHA(11) = LI(11) & Me.TXTNAFI.Text.PadRight(10, " "c)
            LINHA(11) = LINHA(11) & Me.TXTNAFIDH.Text.PadRight(20, " "c)

            LINHA(12) = LI(12) & TXTDENU.Text
            LINHA(13) = LI(13) & TXTDEST.Text
            ' Three right-aligned five-character fields, which open reads back from columns 1-5,
            ' 6-10 and 11-15. The four time/level lines below use the same five-character split.
            LINHA(14) = LI(14) & Me.TXTELC1.Text.PadLeft(5, " "c) & Me.TXTELC2.Text.PadLeft(5, " "c) & Me.TXTELC3.Text.PadLeft(5, " "c)
            LINHA(15) = LI(15) & Me.TXTDATAFS.Text
            LINHA(16) = LI(16) & Me.TXTHOFS1.Text.PadLeft(5, " "c) & Me.TXTNAFS1.Text.PadLeft(5, " "c)
            LINHA(17) = LI(17) & Me.TXTHOFS2.Text.PadLeft(5, " "c) & Me.TXTNAFS2.Text.PadLeft(5, " "c)
            LINHA(18) = LI(18) & Me.TXTHOFS3.Text.PadLeft(5, " "c) & Me.TXTNAFS3.Text.PadLeft(5, " "c)
            LINHA(19) = LI(19) & Me.TXTHOFS4.Text.PadLeft(5, " "c) & Me.TXTNAFS4.Text.PadLeft(5, " "c)
            LINHA(20) = LI(20) & Me.TXTCOMEN.Text

            PrintLine(2, LINHA(1))
            PrintLine(2, LINHA(2))
            PrintLine(2, LINHA(3))
            PrintLine(2, LINHA(4))
            PrintLine(2, LINHA(5))
            PrintLine(2, LINHA(6))
            PrintLine(2, LINHA(7))
            PrintLine(2, LINHA(8))
            PrintLine(2, LINHA(9))
            PrintLine(2, LINHA(10))
            PrintLine(2, LINHA(11))
            PrintLine(2, LINHA(12))
            PrintLine(2, LINHA(13))
            PrintLine(2, LINHA(14))
            PrintLine(2, LINHA(15))
            PrintLine(2, LINHA(16))
            PrintLine(2, LINHA(17))
            PrintLine(2, LINHA(18))
            PrintLine(2, LINHA(19))
            PrintLine(2, LINHA(20))

            ' The row count gets a line of its own, and open reads it with Val before reading that
            ' many rows.
            PrintLine(2, NG)

            For I = 1 To NG

                ' A row is written as the depth followed by one "gg/cc" token per pair. For
                ' example, ("03.50", "05", "15", "07", "15", "", "") is written as "03.50   05/15
                ' 07/15   ".
                GO0 = GOLPES(I, 1) & "   "
                GO1 = GOLPES(I, 2).PadLeft(2, " "c) & "/"
                CA1 = GOLPES(I, 3) & "   "
                GO2 = GOLPES(I, 4).PadLeft(2, " "c) & "/"
                CA2 = GOLPES(I, 5) & "   "

                ' Pairs 2 and 3 are left out when either of their two fields is empty, but pair 1
                ' is always written. Tokens are read back by position, so a row with only pair 3
                ' filled reloads into the pair-2 columns.
                If GOLPES(I, 4) <> "" And GOLPES(I, 5) <> "" Then
                    GO2 = GOLPES(I, 4).PadLeft(2, " "c) & "/"
                    CA2 = GOLPES(I, 5) & "   "
                Else
                    GO2 = ""
                    CA2 = ""
                End If

                If GOLPES(I, 6) <> "" And GOLPES(I, 7) <> "" Then
                    GO3 = GOLPES(I, 6).PadLeft(2, " "c) & "/"
                    CA3 = GOLPES(I, 7)
                Else
                    GO3 = ""
                    CA3 = ""

                End If

                PrintLine(2, GO0 & GO1 & CA1 & GO2 & CA2 & GO3 & CA3)

            Next

            ' Val on this line stops at the bracket. For example, NM = 3 gives "    3[CAMADAS]",
            ' which reads as 3. NM = 0 formats to nothing, pads to five spaces, and reads back as
            ' 0.
            TXT = NM.ToString("#####").PadLeft(5, " "c) & "[CAMADAS]"

            PrintLine(2, TXT)

            For I = 1 To NM


                ' The six fields are joined by spaces. An empty bottom depth in column 2 therefore
                ' only adds spaces, so open finds five tokens instead of six.
                GO0 = MATERIAL(I, 1) & "   "
                GO1 = MATERIAL(I, 2) & "   "
                CA1 = MATERIAL(I, 3) & "  "
                GO2 = MATERIAL(I, 4) & "  "
                CA2 = MATERIAL(I, 5) & "  "
                GO3 = MATERIAL(I, 6)

                CA3 = MATERIAL(I, 7)

                ' Columns 1 to 6 go on one line and column 7 on its own line, so each layer takes
                ' two lines (four in the BELSANEX layout, whose columns 8 and 9 follow).
                PrintLine(2, GO0 & GO1 & CA1 & GO2 & CA2 & GO3)
                PrintLine(2, CA3)
                If FLAGGEO = True Then
                    PrintLine(2, MATERIAL(I, 8))
                    PrintLine(2, MATERIAL(I, 9))
                End If


            Next

            FileClose(2)
            MsgBox("ARQUIVO " + XARQTXT + " SALVO COM SUCESSO!")


            ' Runs only for boring number "SP-01", and only after the file has been closed.
            If TXTNFUR.Text = "SP-01" Then
                SUBGRAVAREF()
            End If

            ' CMDDESENHAR checks this flag after asking for a save, to tell whether a file was
            ' actually written.
            FLAGSALVAR = False

        Else
            MsgBox("Nenhum arquivo foi escolhido ou o procedimento foi cancelado pelo usuário.", MsgBoxStyle.Information, "Arquivo não definido")
        End If

    End Sub
    Private Sub CMDABRIRDADOS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDABRIRDADOS.Click
        Dim V, W() As String

        ' Answering No discards the unsaved edits. The file chosen next replaces all form data.
        If FLAGSALVAR = True Then
            If MsgBox("Deseja SALVAR ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                CMDSALVARDADOS_Click(CMDSALVARDADOS, New System.EventArgs())
            End If
        End If

        With OpenFileDialog1
            .Title = "Selecione Arquivo de Sondagem..."
            .Filter = "Arquivo de Sondagem (*.txt) |*.txt"
            .FileName = ""
            ' Cancelling the dialog leaves the form and XARQTXT unchanged. A save accepted just
            ' above has already been done by then.
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            XARQTXT = .FileName
        End With

        ' Reads back the layout CMDSALVARDADOS writes: 20 header lines whose value starts at
        ' column 25, the row count, NG rows, the layer count line, then the layers.
        FileOpen(2, XARQTXT, OpenMode.Input)
        For I = 1 To 20
            LINHA(I) = Mid(LineInput(2), 25)
        Next
        TXTREFE.Text = LINHA(1)
        TXTCLIE.Text = LINHA(2)
        TXTENDR.Text = LINHA(3)
        TXTBCES.Text = LINHA(4)
        ' The report model is matched by exact text. If no entry matches, ComboBox0 keeps its
        ' current selection.
        For J = 0 To UBound(TIPOREL)
            If TIPOREL(J) = LINHA(5) Then ComboBox0.SelectedIndex = J
        Next
        TXTNFUR.Text = LINHA(6)
        ' Save always writes a hyphen on this line, so for files it produced K is at least 1.
        K = InStr(LINHA(7), "-")
        TXTDIMA.Text = Mid(LINHA(7), 1, K - 1)
        TXTDTMA.Text = Mid(LINHA(7), K + 1)
        TXTCOT1.Text = LINHA(8)
        TXTENGE.Text = LINHA(9)
        TXTNAIN.Text = Trim(Mid(LINHA(10), 1, 10))
        TXTNAINDH.Text = Trim(Mid(LINHA(10), 11, 20))
        TXTNAFI.Text = Trim(Mid(LINHA(11), 1, 10))
        TXTNAFIDH.Text = Trim(Mid(LINHA(11), 11, 20))
        TXTDENU.Text = LINHA(12)
        TXTDEST.Text = LINHA(13)
        TXTELC1.Text = Trim(Mid(LINHA(14), 1, 5))
        TXTELC2.Text = Trim(Mid(LINHA(14), 6, 5))
        TXTELC3.Text = Trim(Mid(LINHA(14), 11, 5))
        TXTDATAFS.Text = LINHA(15)
        TXTHOFS1.Text = Trim(Mid(LINHA(16), 1, 5)) : TXTNAFS1.Text = Trim(Mid(LINHA(16), 6, 5))
        TXTHOFS2.Text = Trim(Mid(LINHA(17), 1, 5)) : TXTNAFS2.Text = Trim(Mid(LINHA(17), 6, 5))
        TXTHOFS3.Text = Trim(Mid(LINHA(18), 1, 5)) : TXTNAFS3.Text = Trim(Mid(LINHA(18), 6, 5))
        TXTHOFS4.Text = Trim(Mid(LINHA(19), 1, 5)) : TXTNAFS4.Text = Trim(Mid(LINHA(19), 6, 5))
        TXTCOMEN.Text = LINHA(20)

        ' A blow row is the depth and then one "gg/cc" token a pair; pairs 2 and 3 are absent
        ' when they were empty.
        NG = Val(LineInput(2))
        ' All seven columns of a row are cleared before parsing, so pairs that were left out of
        ' the file come back empty.
        For I = 1 To NG
            W = LineInput(2).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            For J = 1 To 7
                GOLPES(I, J) = ""
            Next
            GOLPES(I, 1) = W(0)
            For J = 1 To UBound(W)
                V = W(J)
                ' The token is split at the slash. For example, "05/15" at J = 2 gives column 4
                ' "05" and column 5 "15".
                GOLPES(I, 2 * J) = Mid(V, 1, InStr(V, "/") - 1)
                GOLPES(I, 2 * J + 1) = Mid(V, InStr(V, "/") + 1)
            Next
        Next

        ' A layer line is the two depths and the four short names; the bottom depth may be
        ' empty. The long names come back from the short ones.
        NM = Val(LineInput(2))
        ' All 16 columns are cleared, including 13 to 16, which are rebuilt from the short names.
        For I = 1 To NM
            W = LineInput(2).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            For J = 1 To 16
                MATERIAL(I, J) = ""
            Next
            MATERIAL(I, 1) = W(0)
            ' Six tokens means the bottom depth is present. With five tokens, column 2 stays
            ' empty.
            If UBound(W) = 5 Then MATERIAL(I, 2) = W(1)
            For J = 3 To 6
                ' The last four tokens are always the short names. With UBound 5, columns 3 to 6
                ' take W(2) to W(5). With UBound 4, they take W(1) to W(4).
                MATERIAL(I, J) = W(UBound(W) + J - 6)
                MATERIAL(I, J + 10) = SUBMATERIAL(MATERIAL(I, J))
            Next
            MATERIAL(I, 7) = LineInput(2)
            ' The file must match the current layout. In the three-box layout, two more lines are
            ' read for each layer.
            If FLAGGEO = True Then
                MATERIAL(I, 8) = LineInput(2)
                MATERIAL(I, 9) = LineInput(2)
            End If
        Next
        FileClose(2)

        LBGOLPES.Items.Clear()
        For I = 1 To NG
            LBGOLPES.Items.Add(GOLPES(I, 1) & "    " & GOLPES(I, 2) & "    " & GOLPES(I, 3) & "       " & GOLPES(I, 4) & "    " & GOLPES(I, 5) & "        " & GOLPES(I, 6) & "    " & GOLPES(I, 7))
        Next
        Call SUBLBMATERIAL()
        ' No row is selected after loading, in either list.
        ILB = -1 : ILBM = -1

        FRMSONDAGEM.Text = XARQTXT
        Text = XNOME + " * BOLETIM DE SONDAGEM"

        ' Last, because every TextChanged handler above marked the form unsaved.
        FLAGSALVAR = False
    End Sub
    Private Sub CMDDESENHAR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDDESENHAR.Click

        ' The first frame is shown before the data check runs.
        CMDFR1_Click(CMDFR1, New System.EventArgs())

        ' The chosen report model is passed to the host through USERS5.
        acApp.SetSystemVariable("USERS5", ComboBox0.Text)

        VERIFICADADOS()
        ' Drawing goes ahead only when VERIFICADADOS leaves XFLAGVERIFICA True.
        If XFLAGVERIFICA = True Then
            If FLAGSALVAR = True Then

                ' Answering No, or cancelling the save dialog after Yes, returns without drawing and
                ' keeps the form open. Yes saves and then draws.
                If MsgBox("Deseja SALVAR ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                    CMDSALVARDADOS_Click(CMDSALVARDADOS, New System.EventArgs())
                    ' CMDSALVARDADOS clears FLAGSALVAR only after writing the file. A flag that is
                    ' still set means nothing was saved.
                    If FLAGSALVAR = True Then Exit Sub
                Else
                    Exit Sub
                End If
            End If
            ' Action code 1 is stored in the data file together with XARQTXT, and the form then
            ' closes.
            XTIPO = 1
            GRAVARARQDAT()

            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Stores action code 8 and closes without offering to save.
    ''' </summary>
    Private Sub CMDVIDEO_Click(sender As Object, e As EventArgs) Handles CMDVIDEO.Click
        XTIPO = 8
        GRAVARARQDAT()

        Me.Close()
    End Sub
    ''' <summary>
    ''' Unsaved edits can be saved first. Answering No, or cancelling the save dialog, still exits
    ''' with code 9.
    ''' </summary>
    Private Sub CMDSAIR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDSAIR.Click

        If FLAGSALVAR = True Then

            If MsgBox("Deseja SALVAR ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                CMDSALVARDADOS_Click(CMDSALVARDADOS, New System.EventArgs())
            End If
        End If

        XTIPO = 9
        GRAVARARQDAT()
        Me.Close()

    End Sub
    ''' <summary>
    ''' The file has two lines: XNOME, then a one-digit action code followed directly by the file
    ''' path. For example, a second line of just "9" gives XTIPO 9 and an empty XARQTXT, so the next
    ''' save asks for a file name.
    ''' </summary>
    Public Sub LERARQDAT()
        Dim LINHADAT As String

        FileOpen(1, XARQDAT, OpenMode.Input)
        XNOME = LineInput(1)
        LINHADAT = LineInput(1)
        XTIPO = CShort(Val(Mid(LINHADAT, 1, 1)))
        XARQTXT = Mid(LINHADAT, 2)
        FileClose(1)
    End Sub
    ''' <summary>
    ''' Writes the two lines that LERARQDAT expects. The reader takes only the first character as
    ''' the code, so XTIPO must stay between 0 and 9, as 1, 8 and 9 do.
    ''' </summary>
    Public Sub GRAVARARQDAT()
        FileOpen(1, XARQDAT, OpenMode.Output)
        PrintLine(1, XNOME)
        PrintLine(1, CStr(XTIPO) & XARQTXT)
        FileClose(1)
    End Sub

End Class
