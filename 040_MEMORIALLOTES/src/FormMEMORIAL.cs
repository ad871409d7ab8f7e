/*
 * Saves the memorial data to a .MEM file, passes an action code to SUB_MEMORIAL_GR_VAR for the
 * other buttons, and loads a memorial file back into the form. Each action button stores a numeric
 * code in VIXTIPO, calls SUB_MEMORIAL_GR_VAR and then closes the form. SUB_LERDADOSX reads only
 * the first line of the file named by ModMEMORIAL.NOMEARQ and uses it to pick a reader:
 * LER_DADOSX_OUTRO for INCRA or GERAL files, LER_DADOSX_LOTEURB for anything else.
 * LER_DADOSX_OUTRO reads the file line by line in a fixed order through VB file number 2, using
 * MEMLINHA, MEMCAMPO and MEMITEM, which return "" on end of file or short input. File number 2 is
 * shared, so one reader must close it before another opens it.
 */
using System;
using System.IO;

using System.Runtime.CompilerServices;
using Microsoft.Win32;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Windows.Forms;

namespace MEMORIALLOTES
{
	public partial class FormMEMORIAL : System.Windows.Forms.Form
	{
		private void CMDSALVARDADOS_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			SaveFileDialog1.Title = "Selecione Arquivo de Memorial...";
			SaveFileDialog1.Filter = "Arquivo de Memorial (*.MEM) |*.MEM";
			// The first 12 characters of ComboBox10 are trimmed and compared in upper case. For
			// "MODELO-5" the name is built from VSXARQD, TXT15 and TXT02, so "C:\X", "3" and "7"
			// give "C:\X-Q3_L7.MEM". Any other model offers the last used file name.
			if (Strings.Trim(Strings.Mid(ComboBox10.Text, 1, 12)).ToUpper() == "MODELO-5")
			{
				SaveFileDialog1.FileName = ModMEMORIAL.VSXARQD + "-Q" + TXT15.Text + "_L" + TXT02.Text + ".MEM";
			}
			else
			{
				SaveFileDialog1.FileName = ModMEMORIAL.NOMEARQ;
			}
			// Nothing is saved unless the user confirms the dialog.
			if (SaveFileDialog1.ShowDialog() != System.Windows.Forms.DialogResult.OK)
			{
				return;
			}
			// The confirmed path becomes the current file, appears in the title bar, and is copied
			// to VSXMEARQ before SUB_GRAVARDADOSX writes the data.
			ModMEMORIAL.NOMEARQ = SaveFileDialog1.FileName;
			this.Text = ModMEMORIAL.NOMEARQ;
			ModMEMORIAL.VSXMEARQ = ModMEMORIAL.NOMEARQ;
			SUB_GRAVARDADOSX();
		}

		private void CMDINSERIRFORMATO_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			// Each action button follows this pattern with its own code (6, 4, 51, 52, 7, 8, 9,
			// 11, 12), and SUB_MEMORIAL_GR_VAR runs before the form closes.
			VIXTIPO = 6;
			SUB_MEMORIAL_GR_VAR();
			this.Close();
		}
		private void CMDQUADROANALITICO_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			VIXTIPO = 4;
			SUB_MEMORIAL_GR_VAR();
			this.Close();
		}
		private void CMDGERARMEMORIALDOCLSP_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			VIXTIPO = 51;
			SUB_MEMORIAL_GR_VAR();
			this.Close();
		}
		private void CMDGERARMEMORIALRTFLSP_Click(System.Object sender, System.EventArgs e)
		{
			VIXTIPO = 52;
			SUB_MEMORIAL_GR_VAR();
			this.Close();
		}
		private void CMDVIDEOA_Click(System.Object sender, System.EventArgs e)
		{
			VIXTIPO = 7;
			SUB_MEMORIAL_GR_VAR();
			this.Close();
		}

		private void CMDSELECIONARLIMITES_Click(System.Object sender, System.EventArgs e)
		{
			VIXTIPO = 8;
			SUB_MEMORIAL_GR_VAR();
			this.Close();
		}
		private void CMDEXPORTAXLS_Click(System.Object sender, System.EventArgs e)
		{
			VIXTIPO = 9;
			SUB_MEMORIAL_GR_VAR();
			this.Close();
		}
		private void CMDEDITDOC_Click(System.Object sender, System.EventArgs e)
		{
			VIXTIPO = 11;
			SUB_MEMORIAL_GR_VAR();
			this.Close();
		}
		private void CMDEDITRTF_Click(System.Object sender, System.EventArgs e)
		{
			VIXTIPO = 12;
			SUB_MEMORIAL_GR_VAR();
			this.Close();
		}
		private void CMDSAIR_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			// Exit uses code 0. When FLAGOK is set it goes through SUB_MEMORIAL_GR_VAR like the
			// other buttons. When FLAGOK is not set, only the code is written as the DWORD value
			// "VIXTIPO" under the MLUREG key in HKEY_CURRENT_USER.
			VIXTIPO = 0;
			if (ModMEMORIAL.FLAGOK)
			{
				SUB_MEMORIAL_GR_VAR();
			}
			else
			{
				ModMEMORIAL.K_MLUREG = Registry.CurrentUser.OpenSubKey(ModMEMORIAL.MLUREG, RegistryKeyPermissionCheck.ReadWriteSubTree);
				ModMEMORIAL.K_MLUREG.SetValue("VIXTIPO", VIXTIPO, RegistryValueKind.DWord);
				ModMEMORIAL.K_MLUREG.Close();
			}
			this.Close();
		}

		[MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
		public void SUB_LERDADOSX()
		{
			// The method returns silently when the name is null or blank or the file does not
			// exist.
			string SOURCE = "";
			if (ModMEMORIAL.NOMEARQ == null)
			{
				return;
			}
			if (Strings.Trim(ModMEMORIAL.NOMEARQ).ToUpper() == "")
			{
				return;
			}
			if (File.Exists(ModMEMORIAL.NOMEARQ) == false)
			{
				return;
			}
			try
			{
				// Only the first line is read, trimmed and upper-cased. A read failure leaves
				// SOURCE empty, which sends the file to LER_DADOSX_LOTEURB.
				FileSystem.FileOpen(2, ModMEMORIAL.NOMEARQ, OpenMode.Input);
				if (!FileSystem.EOF(2))
				{
					SOURCE = Strings.UCase(Strings.Trim(FileSystem.LineInput(2)));
				}
			}
			catch (Exception excep)
			{
				SOURCE = "";
			}
			try
			{
				// The close is tried separately so file number 2 is free before the chosen reader
				// opens it again.
				FileSystem.FileClose(2);
			}
			catch (Exception excep)
			{
			}
			var que = SOURCE;
			// The match is exact after trimming and upper-casing, so a first line of " 00**incra"
			// also selects the INCRA branch.
			if (que == "00**INCRA")
			{
				Interaction.MsgBox("ARQUIVO DO MEMORIAL INCRA-SIGEF." + Constants.vbCrLf + "SERAO LIDOS OS PONTOS E OS DADOS COMPATIVEIS COM O LOTE URBANO.");
				LER_DADOSX_OUTRO("INCRA");
			}
			else if (que == "00**GERAL")
			{
				Interaction.MsgBox("ARQUIVO DO MEMORIAL GERAL." + Constants.vbCrLf + "SERAO LIDOS OS PONTOS E OS DADOS COMPATIVEIS COM O LOTE URBANO.");
				LER_DADOSX_OUTRO("GERAL");
			}
			else
			{
				LER_DADOSX_LOTEURB();
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
		private string MEMLINHA()
		{
			// At end of file this returns "" instead of throwing, so the fixed-count reads on a
			// short file just produce empty fields.
			if (FileSystem.EOF(2))
			{
				return "";
			}
			return FileSystem.LineInput(2);
		}
		/// <summary>
		/// This returns the text from 1-based position N to the end of the string. For example,
		/// ("01=ABC", 4) gives "ABC" and ("01=", 4) gives "". A null string also gives "".
		/// </summary>
		private string MEMCAMPO(string S, int N)
		{
			if (S == null)
			{
				return "";
			}
			if (Strings.Len(S) < N)
			{
				return "";
			}
			return Strings.Mid(S, N);
		}
		/// <summary>
		/// An index past the end of the split array gives "", so a line with fewer items leaves the
		/// later fields empty.
		/// </summary>
		private string MEMITEM(string[] L, int IX, int N)
		{
			if (L == null)
			{
				return "";
			}
			if (IX > L.GetUpperBound(0))
			{
				return "";
			}
			return MEMCAMPO(L[IX], N);
		}

		[MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
		private void LER_DADOSX_OUTRO(string ORIGEM)
		{
			string SOURCE = "";
			var EOF = 0;
			string[] ZZZ1 = null;
			string[] ZZZ2 = null;
			string XLIXA1 = "";
			string XLIXA2 = "";
			string XLIXA3 = "";
			string XLIXA4 = "";
			string XLIXA5 = "";
			string XLIXA6 = "";
			string XLIXA7 = "";
			string XLIXA8 = "";
			string XLIXA9 = "";
			string XLIXA10 = "";
			string XLIXA11 = "";
			string XLIXA12 = "";
			string XLIXA13 = "";
			string XLIXA14 = "";
			string XLIXA15 = "";
			string XLIXA16 = "";
			string XLIXA17 = "";
			string XLIXA18 = "";
			string XLIXA19 = "";
			string XLIXA20 = "";
			string XLIXA22 = "";
			string XLIXA23 = "";
			string XLIXA24 = "";
			string XLIXA25 = "";
			string XLIXA26 = "";
			string XLIXA27 = "";
			string XLIXA28 = "";
			string XLIXA29 = "";
			string XLIXA30 = "";
			string XLIXA31 = "";
			string XLIXA32 = "";
			string XLIXA33 = "";
			string XLIXA34 = "";
			string XLIXA35 = "";
			string XLIXA36 = "";
			string XLIXA37 = "";
			try
			{
				// The file starts with a header line that is skipped, then 20 lines whose first
				// three characters are dropped. The 20th of these lines holds the point count.
				FileSystem.FileOpen(2, ModMEMORIAL.NOMEARQ, OpenMode.Input);
				SOURCE = MEMLINHA().Trim();
				XLIXA1 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA2 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA3 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA4 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA5 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA6 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA7 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA8 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA9 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA10 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA11 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA12 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA13 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA14 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA15 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA16 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA17 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA18 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA19 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA20 = MEMCAMPO(MEMLINHA(), 4);
				// Val of "12" rounds to 12 points. A value too large for a short makes the checked
				// cast throw, and the outer handler then shows the failure message.
				XNPT = checked((short)Math.Round(Conversion.Val(XLIXA20)));
				if (XNPT > 0)
				{
					var loopTo = (short)(XNPT - 1);
					for (ModMEMORIAL.I = 0; ModMEMORIAL.I <= loopTo; ModMEMORIAL.I = (short)(ModMEMORIAL.I + 1))
					{
						// INCRA files hold one semicolon-separated line per point. Item 0 is
						// ignored. Items 4 and 5 are cut from position 5, and the others from
						// position 4.
						if (ORIGEM.ToUpper() == "INCRA".ToUpper())
						{
							SOURCE = MEMLINHA();
							ZZZ1 = SOURCE.Split(Conversions.ToCharArrayRankOne(";"));
							XVERTICE[ModMEMORIAL.I] = MEMITEM(ZZZ1, 1, 4);
							XPONTO[ModMEMORIAL.I] = MEMITEM(ZZZ1, 2, 4);
							XDISTANCIA[ModMEMORIAL.I] = MEMITEM(ZZZ1, 3, 4);
							XRAIO[ModMEMORIAL.I] = MEMITEM(ZZZ1, 4, 5);
							XCOMP[ModMEMORIAL.I] = MEMITEM(ZZZ1, 5, 5);
							XAZIMUTE[ModMEMORIAL.I] = MEMITEM(ZZZ1, 6, 4);
							XCOORDX[ModMEMORIAL.I] = MEMITEM(ZZZ1, 7, 4);
							XCOORDY[ModMEMORIAL.I] = MEMITEM(ZZZ1, 8, 4);
							XSITUACAO[ModMEMORIAL.I] = MEMITEM(ZZZ1, 9, 4);
							XCONFRONTA[ModMEMORIAL.I] = MEMITEM(ZZZ1, 10, 4);
							XFESCALA[ModMEMORIAL.I] = MEMITEM(ZZZ1, 11, 4);
							XLATITUDE[ModMEMORIAL.I] = MEMITEM(ZZZ1, 12, 4);
							XLONGITUDE[ModMEMORIAL.I] = MEMITEM(ZZZ1, 13, 4);
						}
						else
						{
							// In GERAL files each point takes 30 lines: 11 lines are read and the
							// next 19 are discarded by the loop below.
							var XLIXA = MEMLINHA();
							var XLIXH = MEMLINHA();
							var XLIXD = MEMLINHA();
							var XLIXV = MEMLINHA();
							var XLIXA1X = MEMLINHA();
							var XLIXA2X = MEMLINHA();
							var XLIXA3X = MEMLINHA();
							var XLIXA4X = MEMLINHA();
							var XLIXA5X = MEMLINHA();
							var XLIXA6X = MEMLINHA();
							var XLIXA7X = MEMLINHA();
							XVERTICE[ModMEMORIAL.I] = MEMCAMPO(XLIXA, 4);
							XPONTO[ModMEMORIAL.I] = MEMCAMPO(XLIXH, 4);
							XDISTANCIA[ModMEMORIAL.I] = "";
							XRAIO[ModMEMORIAL.I] = "";
							XCOMP[ModMEMORIAL.I] = "";
							// The distance line is split on spaces into up to three tokens:
							// distance, radius and the XCOMP value. Tokens that are missing stay
							// "".
							ZZZ2 = MEMCAMPO(XLIXD, 4).Split(new[] {' '}, StringSplitOptions.RemoveEmptyEntries);
							if (ZZZ2.Length > 0)
								XDISTANCIA[ModMEMORIAL.I] = ZZZ2[0];
							if (ZZZ2.Length > 1)
								XRAIO[ModMEMORIAL.I] = ZZZ2[1];
							if (ZZZ2.Length > 2)
								XCOMP[ModMEMORIAL.I] = ZZZ2[2];
							XAZIMUTE[ModMEMORIAL.I] = MEMCAMPO(XLIXV, 4);
							XCOORDX[ModMEMORIAL.I] = MEMCAMPO(XLIXA1X, 4);
							XCOORDY[ModMEMORIAL.I] = MEMCAMPO(XLIXA2X, 4);
							XSITUACAO[ModMEMORIAL.I] = MEMCAMPO(XLIXA3X, 4);
							XCONFRONTA[ModMEMORIAL.I] = MEMCAMPO(XLIXA4X, 4);
							XFESCALA[ModMEMORIAL.I] = MEMCAMPO(XLIXA5X, 4);
							XLATITUDE[ModMEMORIAL.I] = MEMCAMPO(XLIXA6X, 4);
							XLONGITUDE[ModMEMORIAL.I] = MEMCAMPO(XLIXA7X, 4);
							// The counter runs from 1 to 19, so 19 lines are discarded.
							EOF = 1;
							do
							{
								SOURCE = MEMLINHA();
								EOF = EOF + 1;
							} while (EOF <= 19);
						}
					}

					try
					{
						// Errors while refreshing the point list are ignored, so the remaining
						// sections of the file are still read.
						LBPONTOS_ATUALIZA();
					}
					catch (Exception excep)
					{
					}
				}

				// After the points come 15 fields, then 5 discarded lines, 4 fields, 6 discarded
				// lines and 4 final fields.
				XLIXA22 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA23 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA24 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA25 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA26 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA27 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA28 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA29 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA30 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA31 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA32 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA33 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA34 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA35 = MEMCAMPO(MEMLINHA(), 4);
				XLIXA36 = MEMCAMPO(MEMLINHA(), 4);
				EOF = 1;
				do
				{
					SOURCE = MEMLINHA();
					EOF = EOF + 1;
				} while (EOF <= 5);
				XLIXA37 = MEMCAMPO(MEMLINHA(), 4);
				var XLIXA38 = MEMCAMPO(MEMLINHA(), 4);
				var XLIXA39 = MEMCAMPO(MEMLINHA(), 4);
				var XLIXA40 = MEMCAMPO(MEMLINHA(), 4);
				EOF = 1;
				do
				{
					SOURCE = MEMLINHA();
					EOF = EOF + 1;
				} while (EOF <= 6);
				var XLIXA41 = MEMCAMPO(MEMLINHA(), 4);
				var XLIXA42 = MEMCAMPO(MEMLINHA(), 4);
				var XLIXA43 = MEMCAMPO(MEMLINHA(), 4);
				var XLIXA44 = MEMCAMPO(MEMLINHA(), 4);
				// The file is closed before any control is updated, so an error in the assignments
				// below only needs the message. The extra close in the handler fails quietly.
				FileSystem.FileClose(2);

				// FORM_MEMORIAL
				// TELA
				TXT02.Text = XLIXA2;
				TXT03.Text = XLIXA3;
				TXT04.Text = XLIXA4;
				TXT05.Text = XLIXA5;
				// INCRA files fill TXT06 and TXT07, and set ComboBox3 only when field 15 is S or
				// N. GERAL files fill TXT07 and TXT08.
				if (ORIGEM.ToUpper() == "INCRA".ToUpper())
				{
					TXT06.Text = XLIXA6;
					TXT07.Text = XLIXA7;
					if (Strings.UCase(Strings.Trim(XLIXA15)) == "S" |
					    Strings.UCase(Strings.Trim(XLIXA15)) == "N")
						ComboBox3.Text = Strings.Trim(XLIXA15).ToUpper();
				}
				else
				{
					TXT07.Text = XLIXA7;
					TXT08.Text = XLIXA8;
				}

				// A blank field leaves the current combo value unchanged.
				if (Strings.Trim(XLIXA11) != "")
				{
					XMC = XLIXA11;
					ComboBox4.Text = XMC;
				}

				if (Strings.Trim(XLIXA12) != "")
					ComboBox5.Text = XLIXA12;
				if (Strings.Trim(XLIXA13) != "")
					ComboBox6.Text = XLIXA13;
				XPONTOX = XLIXA22;
				XLONGIT = XLIXA23;
				XLATITU = XLIXA24;
				XFATORK = XLIXA25;
				XCONVER = XLIXA26;
				if (Strings.Trim(XLIXA27) != "")
					XDATUM = XLIXA27;
				if (Strings.Trim(XLIXA28) != "")
				{
					// The field is an index into XLDATUM. For example, "2" selects XLDATUM[2] if
					// that index is within the array bounds. An index out of range is still stored
					// in IDATUM, but ComboBox7 is left as it was.
					IDATUM = checked((int)Math.Round(Conversion.Val(XLIXA28)));
					if (IDATUM >= 0 & IDATUM <= XLDATUM.GetUpperBound(0))
						ComboBox7.Text = XLDATUM[IDATUM];
				}

				XFLAGC = XLIXA29;
				XFLAGV = XLIXA30;
				if (Strings.Trim(XLIXA33) != "")
				{
					// NCDD and NCDC follow the same index rule as the datum, with XLNCDD and
					// XLNCDC as the lists.
					NCDD = checked((int)Math.Round(Conversion.Val(XLIXA33)));
					if (NCDD >= 0 & NCDD <= XLNCDD.GetUpperBound(0))
						ComboBox8.Text = XLNCDD[NCDD];
				}

				if (Strings.Trim(XLIXA34) != "")
				{
					NCDC = checked((int)Math.Round(Conversion.Val(XLIXA34)));
					if (NCDC >= 0 & NCDC <= XLNCDC.GetUpperBound(0))
						ComboBox9.Text = XLNCDC[NCDC];
				}

				TXTRESPONSAVEL.Text = XLIXA37;
				TXTTITULO.Text = XLIXA38;
				TXTCREA.Text = XLIXA39;
				TXT74.Text = XLIXA40;
				XDATA = XLIXA41;
				XAREAM2 = XLIXA42;
				XAREAHA = XLIXA43;
				XPERIMETRO = XLIXA44;
				// Shows hectares first and square metres second, for example "0.0450 / 450.00".
				TXT43.Text = this.XAREAHA + " / " + this.XAREAM2;
				TXT44.Text = this.XPERIMETRO;
			}
			catch (Exception excep)
			{
				// On any failure, including an overflowing count or index, file number 2 is closed
				// (errors from the close are ignored) and a message is shown. Values assigned
				// before the failure stay in the form.
				try
				{
					FileSystem.FileClose(2);
				}
				catch (Exception excep1)
				{
				}

				MessageBox.Show("*** NAO FOI POSSIVEL LER O ARQUIVO. ***", "", MessageBoxButtons.OK,
					MessageBoxIcon.Exclamation);
			}
		}
	}
}
