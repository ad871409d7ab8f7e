' Handles the buttons, combo boxes, list and text boxes of the memorial form, with Option Compare
' Text making the string comparisons here ignore case. Most command handlers store an action code
' in XTIPO, call GR_VAR_REGX and then FECHARFORM, always in that order; those that call
' VERIFICADADOSX first stop when it leaves XFLAGVERIFICA True. Point data sit in parallel arrays
' indexed 0 to XNPT - 1, and ILBP is the index being edited. The text boxes write into those
' arrays at ILBP, and LBPONTOS_ATUALIZA rebuilds the list display from them after each change.
Option Compare Text
Imports System.IO
Imports System.Text
Imports Microsoft.Win32

Partial Public Class FormMEMORIALINCRA
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Sizes CtrlPos to CONTACTRL(Me) + 1 entries, hands it to GRAVACTRL with the counter starting
	''' at 0, then fills the last slot with the form's own position and client size and sets its
	''' Contrl to Nothing.
	''' </summary>
	Private Sub RESIZEFORM()
		Dim CtrlNb As Integer
		CtrlNb = 0
		ReDim CtrlPos(CONTACTRL(Me))
		GRAVACTRL(Me, CtrlNb)
		CtrlPos(UBound(CtrlPos)).Contrl = Nothing
		CtrlPos(UBound(CtrlPos)).Left = Me.Left
		CtrlPos(UBound(CtrlPos)).Top = Me.Top
		CtrlPos(UBound(CtrlPos)).Width = Me.ClientSize.Width
		CtrlPos(UBound(CtrlPos)).Height = Me.ClientSize.Height
	End Sub
	''' <summary>
	''' Loads the rich-text file named by XARQRTF into a RichTextBox that is never shown and writes
	''' its plain text to the file named by XARQTXT.
	''' </summary>
	Private Sub CRTFTXT2()
		'Convert RTF to TXT
		Dim entrada As String = XARQRTF
		Dim saida As String = XARQTXT
		Dim rtb As New RichTextBox
		Dim sb As New StringBuilder
		rtb.LoadFile(entrada, RichTextBoxStreamType.RichText)
		' RichTextBox.Text separates lines with LF alone, and the Replace acts on the whole
		' builder after the Append, so every line in the output file ends in CRLF.
		sb.Append(rtb.Text).Replace(vbLf, vbCrLf)
		' Only the writing is inside the Try, so a failure there ends the method with no message,
		' while LoadFile above runs outside it.
		Try
			' The StreamWriter path constructor replaces any existing file rather than appending
			' to it.
			Dim sw As New StreamWriter(saida)
			sw.Write(sb.ToString())
			sw.Close()
			sb = Nothing
		Catch
		End Try
	End Sub
	Private Sub CMDABRIRDADOS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDABRIRDADOS.Click
		' XTIPO and GR_VAR_REGX run before the dialog opens, so they take effect even when the
		' user then cancels.
		XTIPO = 1
		GR_VAR_REGX()
		OpenFileDialog1.CheckFileExists = True
		OpenFileDialog1.ReadOnlyChecked = True
		OpenFileDialog1.Title = "Selecione Arquivo de Memorial INCRA.."
		OpenFileDialog1.FileName = XARQM
		OpenFileDialog1.DefaultExt = "MEM"
		OpenFileDialog1.Filter = "Arquivo de Memorial INCRA (*.MEM) |*.MEM"
		' Cancelling leaves the registry and the loaded data as they are.
		If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
		'LIMPAR REGISTRO
		K_MEMREG = Registry.CurrentUser.OpenSubKey(MEMREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
		Dim MEMREGVALUENAMES() As String = K_MEMREG.GetValueNames()
		Dim VALUE As String
		For Each VALUE In MEMREGVALUENAMES
			' Under Option Compare Text the prefix test ignores case, so a name such as "yhh01" is
			' deleted as well as "YHH01".
			If Mid(VALUE, 1, 3) = "YHH" Then K_MEMREG.DeleteValue(VALUE)
		Next
		K_MEMREG.Close()
		' XARQM and the caption are set before LER_DADOSX is called.
		XARQM = OpenFileDialog1.FileName
		Text = "MEMORIAL INCRA * " & XARQM
		LER_DADOSX()
	End Sub
	''' <summary>
	''' Resets the listed registry values and closes the form without touching XTIPO or calling
	''' GR_VAR_REGX, unlike the other command handlers.
	''' </summary>
	Private Sub CMDNOVOSDADOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDNOVOSDADOS.Click
		K_MEMREG = Registry.CurrentUser.OpenSubKey(MEMREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
		Dim VAL As String
		VAL = "" : K_MEMREG.SetValue("X01", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X02", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X03", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X04", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X05", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X06", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X07", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X08", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X09", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X10", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X16", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X17", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X18", VAL, RegistryValueKind.String)
		' X20 is written as the DWord 0 rather than as a string, so VAL is not used on this line.
		VAL = "" : K_MEMREG.SetValue("X20", 0, RegistryValueKind.DWord)
		VAL = "" : K_MEMREG.SetValue("X71", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X72", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X73", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X74", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X81", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X82", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X83", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X84", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X85", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X86", VAL, RegistryValueKind.String)
		VAL = "" : K_MEMREG.SetValue("X87", VAL, RegistryValueKind.String)
		K_MEMREG.Close()
		FECHARFORM()
		MsgBox("NOVOS DADOS COM SUCESSO!")
	End Sub
	Private Sub CMDNOVOSPONTOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDNOVOSPONTOS.Click
		XTIPO = 3
		GR_VAR_REGX()
		FECHARFORM()
	End Sub
	Private Sub CMDSELECIONARPOLILINHA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDSELECIONARPOLILINHA.Click
		' With nothing typed in ComboBox1, the first XLPONTO entry is put there before the action
		' code is stored.
		If Len(ComboBox1.Text) < 1 Then
			ComboBox1.Text = XLPONTO(0)
		End If
		XTIPO = 20
		GR_VAR_REGX()
		FECHARFORM()
	End Sub
	Private Sub CMDIMPORTARPONTOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDIMPORTARPONTOS.Click
		XTIPO = 21
		GR_VAR_REGX()
		FECHARFORM()
	End Sub
	Private Sub CMDVERTCONFR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		XTIPO = 30
		GR_VAR_REGX()
		FECHARFORM()
	End Sub
	Private Sub CMDEXPORTAXLS_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDEXPORTAXLS.Click
		XTIPO = 31
		GR_VAR_REGX()
		FECHARFORM()
	End Sub
	Private Sub CMDCONFRONTANTES_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDCONFRONTANTES.Click
		XTIPO = 33
		GR_VAR_REGX()
		FECHARFORM()
	End Sub
	Private Sub CMDSALVARDADOS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDSALVARDADOS.Click
		SaveFileDialog1.Title = "Selecione Arquivo de Memorial..."
		SaveFileDialog1.Filter = "Arquivo de Memorial (*.MEM) |*.MEM"
		SaveFileDialog1.FileName = XARQM
		If SaveFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
		XARQM = SaveFileDialog1.FileName
		Text = "MEMORIAL INCRA * " & XARQM
		GRAVAR_DADOSX()
	End Sub
	Private Sub CMDQUADROANALITICO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDQUADROANALITICO.Click
		VERIFICADADOSX()
		If XFLAGVERIFICA = True Then Exit Sub
		XTIPO = 4
		GR_VAR_REGX()
		FECHARFORM()
	End Sub
	Private Sub CMDGERARMEMORIALDOCLSP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDGERARMEMORIALDOCLSP.Click
		VERIFICADADOSX()
		If XFLAGVERIFICA = True Then Exit Sub
		XTIPO = 5
		GR_VAR_REGX()
		FECHARFORM()
	End Sub
	Private Sub CMDGERARMEMORIALRTFLSP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDGERARMEMORIALRTFLSP.Click
		VERIFICADADOSX()
		If XFLAGVERIFICA = True Then Exit Sub
		XTIPO = 55
		GR_VAR_REGX()
		FECHARFORM()
	End Sub
	Private Sub CMDINSERIRFORMATO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDINSERIRFORMATO.Click
		VERIFICADADOSX()
		If XFLAGVERIFICA = True Then Exit Sub
		XTIPO = 6
		GR_VAR_REGX()
		FECHARFORM()
	End Sub
	''' <summary>
	''' Asks for confirmation first; a Yes still has to pass VERIFICADADOSX before the action code
	''' is stored.
	''' </summary>
	Private Sub CMDIAGX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDIAG.Click
		Dim MSGSTR As String : MSGSTR = "Estas altitudes são apenas para estudo!" & vbCrLf _
		& "Importa altitudes do Google Earth?"
		Dim iResultp As MsgBoxResult = MsgBox(MSGSTR, MsgBoxStyle.YesNo)
		If iResultp = MsgBoxResult.Yes Then
			VERIFICADADOSX()
			If XFLAGVERIFICA = True Then Exit Sub
			XTIPO = 7
			GR_VAR_REGX()
			FECHARFORM()
		Else
			' A No reaches the 1111 label, which ends the method just as falling through would.
			GoTo 1111
		End If
1111:
	End Sub
	Private Sub CMDPLANILHAODS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDPLANILHAODS.Click
		VERIFICADADOSX()
		If XFLAGVERIFICA = True Then Exit Sub
		XTIPO = 91
		GR_VAR_REGX()
		FECHARFORM()
	End Sub
	Private Sub CMDPLANILHAXLS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		VERIFICADADOSX()
		If XFLAGVERIFICA = True Then Exit Sub
		XTIPO = 92
		GR_VAR_REGX()
		FECHARFORM()
	End Sub
	Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
		If TXTPONTO.Text = "" Then Exit Sub
		Dim I As Integer
		I = ComboBox1.SelectedIndex
		If I < 0 Then Exit Sub
		If I > 4 Then MsgBox(I)
		' Puts the first character of the chosen XLPONTO entry in position 5 of the point name,
		' keeping the rest. For example, "ABCD-123" with the character "M" becomes "ABCDM123",
		' while a short name such as "AB" becomes "ABM".
		Dim XL1 As String = Mid(XLPONTO(I), 1, 1)
		' Setting TXTPONTO.Text also fires TXTPONTO_TextChanged, which writes XPONTO(ILBP) and
		' rebuilds the list.
		TXTPONTO.Text = Mid(TXTPONTO.Text, 1, 4) & XL1 & Mid(TXTPONTO.Text, 6)
		XPONTO(ILBP) = TXTPONTO.Text
		' The first and the last point are kept equal: editing either one copies the name to the
		' other.
		If ILBP = 0 Then
			XPONTO(XNPT - 1) = XPONTO(ILBP)
		End If
		If ILBP = XNPT - 1 Then
			XPONTO(0) = XPONTO(ILBP)
		End If
		LBPONTOS_ATUALIZA()
	End Sub
	Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
		Dim I As Integer
		I = ComboBox7.SelectedIndex
		IDATUM = I
		XDATUM = XLDATUM(IDATUM)
	End Sub
	Private Sub ComboBox11_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox11.SelectedIndexChanged
		' NCDA is the selected index minus one, and LBPONTOS_ATUALIZA pads the azimuth to 11 +
		' NCDA characters. Index 0 gives NCDA = -1 and a width of 10.
		NCDA = ComboBox11.SelectedIndex - 1
		LBPONTOS_ATUALIZA()
	End Sub
	Private Sub ComboBox12_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox12.SelectedIndexChanged
		NCDD = ComboBox12.SelectedIndex
		LBPONTOS_ATUALIZA()
		SUB_PERIMETRO()
	End Sub
	Private Sub ComboBox13_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox13.SelectedIndexChanged
		NCDC = ComboBox13.SelectedIndex
		LBPONTOS_ATUALIZA()
		' The check comes before the increment, so the warning only appears once the counter is
		' already above 1. Starting from 0, the first two selection changes pass silently and the
		' third warns if NCDC is not 2.
		If XFLAGNORMAU > 1 Then
			If NCDC <> 2 Then
				MsgBox("Norma Sigef decimais para UTM = 2")
			End If
		End If
		XFLAGNORMAU = XFLAGNORMAU + 1
	End Sub
	Private Sub ComboBox14_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox14.SelectedIndexChanged
		NCDG = ComboBox14.SelectedIndex
		LBPONTOS_ATUALIZA()
	End Sub
	Private Sub ComboBox15_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox15.SelectedIndexChanged
		NCDS = ComboBox15.SelectedIndex
		LBPONTOS_ATUALIZA()
		' Same counter rule as ComboBox13, applied to the sigma decimals in NCDS.
		If XFLAGNORMAS > 1 Then
			If NCDS <> 2 Then
				MsgBox("Norma Sigef decimais para Sigmas = 2")
			End If
		End If
		XFLAGNORMAS = XFLAGNORMAS + 1
	End Sub
	Private Sub LBPONTOS_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LBPONTOS.SelectedIndexChanged
		' ComboBox1 is reloaded from XLPONTO on every selection change, even one that leaves no
		' item selected.
		ComboBox1.Items.Clear()
		ComboBox1.Items.AddRange(XLPONTO)
		If LBPONTOS.SelectedIndex < 0 Then Exit Sub
		ILBP = LBPONTOS.SelectedIndex
		' Each of these three assignments fires its TextChanged handler, which writes back into
		' the arrays at ILBP and rebuilds LBPONTOS.
		TXTPONTO.Text = XPONTO(ILBP)
		TXTCONFRONTANTE.Text = XCONFRONTA(ILBP)
		TXTCOORDZ.Text = XCOORDZ(ILBP)
		' Rebuilding the list clears its selection, and LBPONTOS_ATUALIZA only restores it when
		' ILBP is above 0. This line restores it in every case, including index 0.
		LBPONTOS.SelectedIndex = ILBP
	End Sub
	Private Sub LBPONTOS_ATUALIZA()
		LBPTOPOS.Items.Clear()
		' The header goes in LBPTOPOS, and each row's column widths are padded to line up under
		' it.
		LBPTOPOS.Items.Add("          Ponto       Distancia    Azimute      UTM-X       UTM-Y        ALT-Z    SigmaX  SigmaY  SigmaZ  M.Pos. T.Lim.  CNS      Matr.      Confrontante")
		LBPONTOS.Items.Clear()
		Dim A0, A1, A2, A3, A4, A5, A6, A7, A8, A9, A10, A11, A12, A13, A14, A15 As String
		Dim S0 As String
		For I = 0 To XNPT - 1
			A0 = XVERTICE(I).PadLeft(5, "."c) & " |"
			A1 = XPONTO(I).PadLeft(12, " "c) & " |"
			S0 = CONVSTRMIL(XDISTANCIA(I), NCDD)
			A2 = S0.PadLeft(9, " "c) & " |"
			' The list refresh also recomputes and stores XAZIMUTE(I) through FAZMT, so every
			' redraw updates that array.
			XAZIMUTE(I) = FAZMT(I)
			A3 = XAZIMUTE(I).PadLeft(11 + NCDA, " "c) & "| "
			A4 = CONVSTRMIL(XCOORDX(I), NCDC).PadLeft(10, " "c) & " |"
			A5 = CONVSTRMIL(XCOORDY(I), NCDC).PadLeft(13, " "c) & " |"
			A13 = XCONFRONTA(I)
			' An empty Z value or sigma shows as a blank column instead of being passed to
			' CONVSTRMIL.
			If XCOORDZ(I) = "" Then
				S0 = " "
			Else
				S0 = CONVSTRMIL(XCOORDZ(I), NCDC)
			End If
			A6 = S0.PadLeft(8, " "c) & " |"
			If XSGX(I) = "" Then
				S0 = " "
			Else
				S0 = CONVSTRMIL(XSGX(I), NCDS)
			End If
			A7 = S0.PadLeft(6, " "c) & " |"
			If XSGY(I) = "" Then
				S0 = " "
			Else
				S0 = CONVSTRMIL(XSGY(I), NCDS)
			End If
			A8 = S0.PadLeft(6, " "c) & " |"
			If XSGZ(I) = "" Then
				S0 = " "
			Else
				S0 = CONVSTRMIL(XSGZ(I), NCDS)
			End If
			A9 = S0.PadLeft(6, " "c) & " |"
			' Text fields are cut to 5 or 8 characters and right-padded so the columns stay
			' aligned; the confronting name goes last without a limit.
			A10 = Mid(XMETPOS(I), 1, 5).PadRight(5, " "c) & " |"
			A11 = Mid(XTIPLIM(I), 1, 5).PadRight(5, " "c) & " |"
			A12 = Mid(XCNS(I), 1, 8).PadRight(8, " "c) & " |"
			A14 = Mid(XMATR(I), 1, 8).PadRight(8, " "c) & " |"
			A15 = A0 & A1 & A2 & A3 & A4 & A5 & A6 & A7 & A8 & A9 & A10 & A11 & A12 & A14 & A13
			LBPONTOS.Items.Add(A15)
		Next I
		' Index 0 is not reselected here, so after a rebuild the first point stays unselected
		' unless the caller sets it.
		If ILBP > 0 Then
			LBPONTOS.SelectedIndex = ILBP
		End If
	End Sub
	Private Sub TXTPONTO_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTPONTO.TextChanged
		' Every keystroke writes into the array at ILBP and rebuilds the whole list, so ILBP must
		' already point at the point being edited.
		XPONTO(ILBP) = TXTPONTO.Text
		LBPONTOS_ATUALIZA()
	End Sub
	Private Sub TXTCOORDZ_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTCOORDZ.TextChanged
		XCOORDZ(ILBP) = TXTCOORDZ.Text
		LBPONTOS_ATUALIZA()
	End Sub
	Private Sub TXTCONFRONTANTE_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTCONFRONTANTE.TextChanged
		XCONFRONTA(ILBP) = TXTCONFRONTANTE.Text
		LBPONTOS_ATUALIZA()
	End Sub
	Private Sub CMDEDITAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDEDITAR.Click
		' Opening the editor with no vertices is refused before the dialog is built.
		If XNPT <= 0 Then
			MessageBox.Show("Nao ha vertices para editar.", "EDITAR VERTICES", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Exit Sub
		End If
		Dim F As New FormEDITARVERTICES(XVERTICE, XPONTO, XDISTANCIA, XAZIMUTE, XCOORDX, XCOORDY, XCOORDZ, XSGX, XSGY, XSGZ, XMETPOS, XTIPLIM, XCNS, XMATR, XCONFRONTA, XSITUACAO, XNPT)
		F.ShowDialog(Me)
		' The list is rebuilt only when the dialog reports Confirmado, and the dialog is disposed
		' in either case.
		If F.Confirmado Then LBPONTOS_ATUALIZA()
		F.Dispose()
	End Sub
	Private Sub CMDATUALDES_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDATUALDES.Click
		' Like editing, this action needs at least one vertex before any action code is stored.
		If XNPT <= 0 Then
			MessageBox.Show("Nao ha vertices para atualizar.", "ATUALIZAR DESENHO", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Exit Sub
		End If
		' The drawing side rewrites each point block (handle X39) from the saved vertex records.
		XTIPO = 111
		GR_VAR_REGX()
		FECHARFORM()
	End Sub
End Class
