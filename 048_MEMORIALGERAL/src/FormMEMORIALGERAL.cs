/*
 * Lays out the form's grouped input fields, vertex list and command buttons.
 */
using Microsoft.VisualBasic.CompilerServices;

namespace MEMORIALGERAL
{
	
	public partial class FormMEMORIALGERAL : System.Windows.Forms.Form
	{

        [System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			var resources = new System.ComponentModel.ComponentResourceManager(typeof(FormMEMORIALGERAL));
			this.ToolTip1 = new System.Windows.Forms.ToolTip(this.components);
			this.GRBOX_GERAL = new System.Windows.Forms.GroupBox();
			this.TXT10 = new System.Windows.Forms.TextBox();
			this.LBL10 = new System.Windows.Forms.Label();
			this.TXT09 = new System.Windows.Forms.TextBox();
			this.LBL09 = new System.Windows.Forms.Label();
			this.TXT06 = new System.Windows.Forms.TextBox();
			this.LBL18 = new System.Windows.Forms.Label();
			this.TXT18 = new System.Windows.Forms.TextBox();
			this.LBL17 = new System.Windows.Forms.Label();
			this.TXT17 = new System.Windows.Forms.TextBox();
			this.LBL16 = new System.Windows.Forms.Label();
			this.TXT16 = new System.Windows.Forms.TextBox();
			this.LBL15 = new System.Windows.Forms.Label();
			this.TXT15 = new System.Windows.Forms.TextBox();
			this.TXT08 = new System.Windows.Forms.TextBox();
			this.LBL08 = new System.Windows.Forms.Label();
			this.TXT74 = new System.Windows.Forms.TextBox();
			this.LBL74 = new System.Windows.Forms.Label();
			this.TXTCREA = new System.Windows.Forms.TextBox();
			this.Label7 = new System.Windows.Forms.Label();
			this.TXTTITULO = new System.Windows.Forms.TextBox();
			this.Label9 = new System.Windows.Forms.Label();
			this.TXTRESPONSAVEL = new System.Windows.Forms.TextBox();
			this.Label23 = new System.Windows.Forms.Label();
			this.LBL02 = new System.Windows.Forms.Label();
			this.TXT02 = new System.Windows.Forms.TextBox();
			this.TXT03 = new System.Windows.Forms.TextBox();
			this.LBL03 = new System.Windows.Forms.Label();
			this.TXT04 = new System.Windows.Forms.TextBox();
			this.LBL04 = new System.Windows.Forms.Label();
			this.TXT05 = new System.Windows.Forms.TextBox();
			this.LBL05 = new System.Windows.Forms.Label();
			this.TXT07 = new System.Windows.Forms.TextBox();
			this.LBL07 = new System.Windows.Forms.Label();
			this.LBL06 = new System.Windows.Forms.Label();
			this.GRBOX2 = new System.Windows.Forms.GroupBox();
			this.TXT11 = new System.Windows.Forms.TextBox();
			this.LBL11 = new System.Windows.Forms.Label();
			this.Label28 = new System.Windows.Forms.Label();
			this.ComboBox14 = new System.Windows.Forms.ComboBox();
			this.Label27 = new System.Windows.Forms.Label();
			this.ComboBox12 = new System.Windows.Forms.ComboBox();
			this.Label21 = new System.Windows.Forms.Label();
			this.ComboBox11 = new System.Windows.Forms.ComboBox();
			this.Label5 = new System.Windows.Forms.Label();
			this.ComboBox3 = new System.Windows.Forms.ComboBox();
			this.Label3 = new System.Windows.Forms.Label();
			this.Label24 = new System.Windows.Forms.Label();
			this.ComboBox7 = new System.Windows.Forms.ComboBox();
			this.ComboBox4 = new System.Windows.Forms.ComboBox();
			this.Label4 = new System.Windows.Forms.Label();
			this.TXT44 = new System.Windows.Forms.TextBox();
			this.Label2 = new System.Windows.Forms.Label();
			this.TXT43 = new System.Windows.Forms.TextBox();
			this.Label1 = new System.Windows.Forms.Label();
			this.Label6 = new System.Windows.Forms.Label();
			this.Label25 = new System.Windows.Forms.Label();
			this.ComboBox8 = new System.Windows.Forms.ComboBox();
			this.ComboBox9 = new System.Windows.Forms.ComboBox();
			this.Label10 = new System.Windows.Forms.Label();
			this.Label11 = new System.Windows.Forms.Label();
			this.ComboBox5 = new System.Windows.Forms.ComboBox();
			this.ComboBox6 = new System.Windows.Forms.ComboBox();
			this.GRBOX3 = new System.Windows.Forms.GroupBox();
			this.TXTCOORDZ = new System.Windows.Forms.TextBox();
			this.TXTPONTO = new System.Windows.Forms.TextBox();
			this.TXTCONFRONTANTE = new System.Windows.Forms.TextBox();
			this.LBPONTOS = new System.Windows.Forms.ListBox();
			this.Label22 = new System.Windows.Forms.Label();
			this.TXTSITUACAO = new System.Windows.Forms.TextBox();
			this.ComboBox2 = new System.Windows.Forms.ComboBox();
			this.ComboBox33 = new System.Windows.Forms.ComboBox();
			this.Label12 = new System.Windows.Forms.Label();
			this.Label13 = new System.Windows.Forms.Label();
			this.Label14 = new System.Windows.Forms.Label();
			this.ComboBox1 = new System.Windows.Forms.ComboBox();
			this.GRBOX4 = new System.Windows.Forms.GroupBox();
			this.CMDVIDEOAULAS = new System.Windows.Forms.Button();
			this.CMDGERARMEMORIALRTF = new System.Windows.Forms.Button();
			this.CMDNOVODADOS = new System.Windows.Forms.Button();
			this.CMDSAIR = new System.Windows.Forms.Button();
			this.CMDINSERIRFORMATO = new System.Windows.Forms.Button();
			this.CMDGERARMEMORIALDOC = new System.Windows.Forms.Button();
			this.CMDQUADROANALITICO = new System.Windows.Forms.Button();
			this.CMDSALVARDADOS = new System.Windows.Forms.Button();
			this.CMDSELECIONARPOLILINHA = new System.Windows.Forms.Button();
			this.CMDABRIRDADOS = new System.Windows.Forms.Button();
			this.OpenFileDialog1 = new System.Windows.Forms.OpenFileDialog();
			this.SaveFileDialog1 = new System.Windows.Forms.SaveFileDialog();
			this.LBLVSXIDELIC = new System.Windows.Forms.Label();
			this.GRBOX1 = new System.Windows.Forms.GroupBox();
			this.LBL84 = new System.Windows.Forms.Label();
			this.LBL83 = new System.Windows.Forms.Label();
			this.TXT84 = new System.Windows.Forms.TextBox();
			this.TXT83 = new System.Windows.Forms.TextBox();
			this.LBL82 = new System.Windows.Forms.Label();
			this.TXT82 = new System.Windows.Forms.TextBox();
			this.LBL81 = new System.Windows.Forms.Label();
			this.TXT81 = new System.Windows.Forms.TextBox();
			this.CMDSELECIONARLIMITES = new System.Windows.Forms.Button();
			this.ComboBox10 = new System.Windows.Forms.ComboBox();
			this.CMDEDITDOC = new System.Windows.Forms.Button();
			this.CMDEDITRTF = new System.Windows.Forms.Button();
			this.GRBOX_GERAL.SuspendLayout();
			this.GRBOX2.SuspendLayout();
			this.GRBOX3.SuspendLayout();
			this.GRBOX4.SuspendLayout();
			this.GRBOX1.SuspendLayout();
			this.SuspendLayout();
			// GRBOX_GERAL
			// 
			this.GRBOX_GERAL.BackColor = System.Drawing.SystemColors.Control;
			this.GRBOX_GERAL.Controls.Add(this.TXT10);
			this.GRBOX_GERAL.Controls.Add(this.LBL10);
			this.GRBOX_GERAL.Controls.Add(this.TXT09);
			this.GRBOX_GERAL.Controls.Add(this.LBL09);
			this.GRBOX_GERAL.Controls.Add(this.TXT06);
			this.GRBOX_GERAL.Controls.Add(this.LBL18);
			this.GRBOX_GERAL.Controls.Add(this.TXT18);
			this.GRBOX_GERAL.Controls.Add(this.LBL17);
			this.GRBOX_GERAL.Controls.Add(this.TXT17);
			this.GRBOX_GERAL.Controls.Add(this.LBL16);
			this.GRBOX_GERAL.Controls.Add(this.TXT16);
			this.GRBOX_GERAL.Controls.Add(this.LBL15);
			this.GRBOX_GERAL.Controls.Add(this.TXT15);
			this.GRBOX_GERAL.Controls.Add(this.TXT08);
			this.GRBOX_GERAL.Controls.Add(this.LBL08);
			this.GRBOX_GERAL.Controls.Add(this.TXT74);
			this.GRBOX_GERAL.Controls.Add(this.LBL74);
			this.GRBOX_GERAL.Controls.Add(this.TXTCREA);
			this.GRBOX_GERAL.Controls.Add(this.Label7);
			this.GRBOX_GERAL.Controls.Add(this.TXTTITULO);
			this.GRBOX_GERAL.Controls.Add(this.Label9);
			this.GRBOX_GERAL.Controls.Add(this.TXTRESPONSAVEL);
			this.GRBOX_GERAL.Controls.Add(this.Label23);
			this.GRBOX_GERAL.Controls.Add(this.LBL02);
			this.GRBOX_GERAL.Controls.Add(this.TXT02);
			this.GRBOX_GERAL.Controls.Add(this.TXT03);
			this.GRBOX_GERAL.Controls.Add(this.LBL03);
			this.GRBOX_GERAL.Controls.Add(this.TXT04);
			this.GRBOX_GERAL.Controls.Add(this.LBL04);
			this.GRBOX_GERAL.Controls.Add(this.TXT05);
			this.GRBOX_GERAL.Controls.Add(this.LBL05);
			this.GRBOX_GERAL.Controls.Add(this.TXT07);
			this.GRBOX_GERAL.Controls.Add(this.LBL07);
			this.GRBOX_GERAL.Controls.Add(this.LBL06);
			this.GRBOX_GERAL.ForeColor = System.Drawing.SystemColors.ControlText;
			this.GRBOX_GERAL.Location = new System.Drawing.Point(17, 85);
			this.GRBOX_GERAL.Name = "GRBOX_GERAL";
			this.GRBOX_GERAL.Padding = new System.Windows.Forms.Padding(0);
			this.GRBOX_GERAL.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.GRBOX_GERAL.Size = new System.Drawing.Size(581, 178);
			this.GRBOX_GERAL.TabIndex = 1;
			this.GRBOX_GERAL.TabStop = false;
			// 
			// TXT10
			// 
			this.TXT10.AcceptsReturn = true;
			this.TXT10.BackColor = System.Drawing.SystemColors.Window;
			this.TXT10.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXT10.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXT10.Location = new System.Drawing.Point(437, 102);
			this.TXT10.MaxLength = 0;
			this.TXT10.Name = "TXT10";
			this.TXT10.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXT10.Size = new System.Drawing.Size(43, 24);
			this.TXT10.TabIndex = 44;
			// 
			// LBL10
			// 
			this.LBL10.BackColor = System.Drawing.SystemColors.Control;
			this.LBL10.Cursor = System.Windows.Forms.Cursors.Default;
			this.LBL10.ForeColor = System.Drawing.SystemColors.ControlText;
			this.LBL10.Location = new System.Drawing.Point(435, 88);
			this.LBL10.Name = "LBL10";
			this.LBL10.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.LBL10.Size = new System.Drawing.Size(45, 16);
			this.LBL10.TabIndex = 45;
			this.LBL10.Text = "CCIR";
			// 
			// TXT09
			// 
			this.TXT09.AcceptsReturn = true;
			this.TXT09.BackColor = System.Drawing.SystemColors.Window;
			this.TXT09.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXT09.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXT09.Location = new System.Drawing.Point(392, 102);
			this.TXT09.MaxLength = 0;
			this.TXT09.Name = "TXT09";
			this.TXT09.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXT09.Size = new System.Drawing.Size(43, 24);
			this.TXT09.TabIndex = 42;
			// 
			// LBL09
			// 
			this.LBL09.BackColor = System.Drawing.SystemColors.Control;
			this.LBL09.Cursor = System.Windows.Forms.Cursors.Default;
			this.LBL09.ForeColor = System.Drawing.SystemColors.ControlText;
			this.LBL09.Location = new System.Drawing.Point(390, 88);
			this.LBL09.Name = "LBL09";
			this.LBL09.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.LBL09.Size = new System.Drawing.Size(45, 16);
			this.LBL09.TabIndex = 43;
			this.LBL09.Text = "ITR";
			// 
			// TXT06
			// 
			this.TXT06.AcceptsReturn = true;
			this.TXT06.BackColor = System.Drawing.SystemColors.Window;
			this.TXT06.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXT06.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXT06.Location = new System.Drawing.Point(298, 102);
			this.TXT06.MaxLength = 0;
			this.TXT06.Name = "TXT06";
			this.TXT06.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXT06.Size = new System.Drawing.Size(88, 24);
			this.TXT06.TabIndex = 12;
			// 
			// LBL18
			// 
			this.LBL18.BackColor = System.Drawing.SystemColors.Control;
			this.LBL18.Cursor = System.Windows.Forms.Cursors.Default;
			this.LBL18.ForeColor = System.Drawing.SystemColors.ControlText;
			this.LBL18.Location = new System.Drawing.Point(437, 8);
			this.LBL18.Name = "LBL18";
			this.LBL18.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.LBL18.Size = new System.Drawing.Size(48, 16);
			this.LBL18.TabIndex = 39;
			this.LBL18.Text = "Lote";
			// 
			// TXT18
			// 
			this.TXT18.AcceptsReturn = true;
			this.TXT18.BackColor = System.Drawing.SystemColors.Window;
			this.TXT18.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXT18.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXT18.Location = new System.Drawing.Point(437, 25);
			this.TXT18.MaxLength = 0;
			this.TXT18.Name = "TXT18";
			this.TXT18.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXT18.Size = new System.Drawing.Size(46, 24);
			this.TXT18.TabIndex = 6;
			// 
			// LBL17
			// 
			this.LBL17.BackColor = System.Drawing.SystemColors.Control;
			this.LBL17.Cursor = System.Windows.Forms.Cursors.Default;
			this.LBL17.ForeColor = System.Drawing.SystemColors.ControlText;
			this.LBL17.Location = new System.Drawing.Point(352, 8);
			this.LBL17.Name = "LBL17";
			this.LBL17.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.LBL17.Size = new System.Drawing.Size(79, 16);
			this.LBL17.TabIndex = 37;
			this.LBL17.Text = "Segmento";
			// 
			// TXT17
			// 
			this.TXT17.AcceptsReturn = true;
			this.TXT17.BackColor = System.Drawing.SystemColors.Window;
			this.TXT17.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXT17.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXT17.Location = new System.Drawing.Point(352, 25);
			this.TXT17.MaxLength = 0;
			this.TXT17.Name = "TXT17";
			this.TXT17.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXT17.Size = new System.Drawing.Size(74, 24);
			this.TXT17.TabIndex = 5;
			// 
			// LBL16
			// 
			this.LBL16.BackColor = System.Drawing.SystemColors.Control;
			this.LBL16.Cursor = System.Windows.Forms.Cursors.Default;
			this.LBL16.ForeColor = System.Drawing.SystemColors.ControlText;
			this.LBL16.Location = new System.Drawing.Point(237, 8);
			this.LBL16.Name = "LBL16";
			this.LBL16.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.LBL16.Size = new System.Drawing.Size(74, 16);
			this.LBL16.TabIndex = 35;
			this.LBL16.Text = "SubTrecho";
			// 
			// TXT16
			// 
			this.TXT16.AcceptsReturn = true;
			this.TXT16.BackColor = System.Drawing.SystemColors.Window;
			this.TXT16.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXT16.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXT16.Location = new System.Drawing.Point(240, 25);
			this.TXT16.MaxLength = 0;
			this.TXT16.Name = "TXT16";
			this.TXT16.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXT16.Size = new System.Drawing.Size(106, 24);
			this.TXT16.TabIndex = 4;
			// 
			// LBL15
			// 
			this.LBL15.BackColor = System.Drawing.SystemColors.Control;
			this.LBL15.Cursor = System.Windows.Forms.Cursors.Default;
			this.LBL15.ForeColor = System.Drawing.SystemColors.ControlText;
			this.LBL15.Location = new System.Drawing.Point(119, 8);
			this.LBL15.Name = "LBL15";
			this.LBL15.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.LBL15.Size = new System.Drawing.Size(112, 16);
			this.LBL15.TabIndex = 33;
			this.LBL15.Text = "Trecho";
			// 
			// TXT15
			// 
			this.TXT15.AcceptsReturn = true;
			this.TXT15.BackColor = System.Drawing.SystemColors.Window;
			this.TXT15.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXT15.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXT15.Location = new System.Drawing.Point(119, 25);
			this.TXT15.MaxLength = 0;
			this.TXT15.Name = "TXT15";
			this.TXT15.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXT15.Size = new System.Drawing.Size(115, 24);
			this.TXT15.TabIndex = 3;
			// 
			// TXT08
			// 
			this.TXT08.AcceptsReturn = true;
			this.TXT08.BackColor = System.Drawing.SystemColors.Window;
			this.TXT08.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXT08.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXT08.Location = new System.Drawing.Point(298, 64);
			this.TXT08.MaxLength = 0;
			this.TXT08.Name = "TXT08";
			this.TXT08.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXT08.Size = new System.Drawing.Size(183, 24);
			this.TXT08.TabIndex = 8;
			// 
			// LBL08
			// 
			this.LBL08.BackColor = System.Drawing.SystemColors.Control;
			this.LBL08.Cursor = System.Windows.Forms.Cursors.Default;
			this.LBL08.ForeColor = System.Drawing.SystemColors.ControlText;
			this.LBL08.Location = new System.Drawing.Point(298, 50);
			this.LBL08.Name = "LBL08";
			this.LBL08.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.LBL08.Size = new System.Drawing.Size(152, 16);
			this.LBL08.TabIndex = 31;
			this.LBL08.Text = "CPF/CNPJ";
			// 
			// TXT74
			// 
			this.TXT74.AcceptsReturn = true;
			this.TXT74.BackColor = System.Drawing.SystemColors.Window;
			this.TXT74.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXT74.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXT74.Location = new System.Drawing.Point(392, 148);
			this.TXT74.MaxLength = 0;
			this.TXT74.Name = "TXT74";
			this.TXT74.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXT74.Size = new System.Drawing.Size(89, 24);
			this.TXT74.TabIndex = 16;
			// 
			// LBL74
			// 
			this.LBL74.BackColor = System.Drawing.SystemColors.Control;
			this.LBL74.Cursor = System.Windows.Forms.Cursors.Default;
			this.LBL74.ForeColor = System.Drawing.SystemColors.ControlText;
			this.LBL74.Location = new System.Drawing.Point(391, 128);
			this.LBL74.Name = "LBL74";
			this.LBL74.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.LBL74.Size = new System.Drawing.Size(67, 16);
			this.LBL74.TabIndex = 29;
			this.LBL74.Text = "Local:";
			// 
			// TXTCREA
			// 
			this.TXTCREA.AcceptsReturn = true;
			this.TXTCREA.BackColor = System.Drawing.SystemColors.Window;
			this.TXTCREA.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXTCREA.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXTCREA.Location = new System.Drawing.Point(294, 148);
			this.TXTCREA.MaxLength = 0;
			this.TXTCREA.Name = "TXTCREA";
			this.TXTCREA.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXTCREA.Size = new System.Drawing.Size(92, 24);
			this.TXTCREA.TabIndex = 15;
			// 
			// Label7
			// 
			this.Label7.BackColor = System.Drawing.SystemColors.Control;
			this.Label7.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label7.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label7.Location = new System.Drawing.Point(291, 128);
			this.Label7.Name = "Label7";
			this.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label7.Size = new System.Drawing.Size(79, 16);
			this.Label7.TabIndex = 28;
			this.Label7.Text = "CREA:";
			// 
			// TXTTITULO
			// 
			this.TXTTITULO.AcceptsReturn = true;
			this.TXTTITULO.BackColor = System.Drawing.SystemColors.Window;
			this.TXTTITULO.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXTTITULO.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXTTITULO.Location = new System.Drawing.Point(160, 148);
			this.TXTTITULO.MaxLength = 0;
			this.TXTTITULO.Name = "TXTTITULO";
			this.TXTTITULO.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXTTITULO.Size = new System.Drawing.Size(125, 24);
			this.TXTTITULO.TabIndex = 14;
			// 
			// Label9
			// 
			this.Label9.BackColor = System.Drawing.SystemColors.Control;
			this.Label9.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label9.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label9.Location = new System.Drawing.Point(162, 128);
			this.Label9.Name = "Label9";
			this.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label9.Size = new System.Drawing.Size(123, 16);
			this.Label9.TabIndex = 25;
			this.Label9.Text = "Titulo do Responsável:";
			// 
			// TXTRESPONSAVEL
			// 
			this.TXTRESPONSAVEL.AcceptsReturn = true;
			this.TXTRESPONSAVEL.BackColor = System.Drawing.SystemColors.Window;
			this.TXTRESPONSAVEL.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXTRESPONSAVEL.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXTRESPONSAVEL.Location = new System.Drawing.Point(9, 148);
			this.TXTRESPONSAVEL.MaxLength = 0;
			this.TXTRESPONSAVEL.Name = "TXTRESPONSAVEL";
			this.TXTRESPONSAVEL.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXTRESPONSAVEL.Size = new System.Drawing.Size(145, 24);
			this.TXTRESPONSAVEL.TabIndex = 13;
			// 
			// Label23
			// 
			this.Label23.BackColor = System.Drawing.SystemColors.Control;
			this.Label23.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label23.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label23.Location = new System.Drawing.Point(11, 128);
			this.Label23.Name = "Label23";
			this.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label23.Size = new System.Drawing.Size(150, 16);
			this.Label23.TabIndex = 22;
			this.Label23.Text = "Responsável Técnico:";
			// 
			// LBL02
			// 
			this.LBL02.BackColor = System.Drawing.SystemColors.Control;
			this.LBL02.Cursor = System.Windows.Forms.Cursors.Default;
			this.LBL02.ForeColor = System.Drawing.SystemColors.ControlText;
			this.LBL02.Location = new System.Drawing.Point(10, 8);
			this.LBL02.Name = "LBL02";
			this.LBL02.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.LBL02.Size = new System.Drawing.Size(103, 16);
			this.LBL02.TabIndex = 8;
			this.LBL02.Text = "Imovel";
			// 
			// TXT02
			// 
			this.TXT02.AcceptsReturn = true;
			this.TXT02.BackColor = System.Drawing.SystemColors.Window;
			this.TXT02.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXT02.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXT02.Location = new System.Drawing.Point(10, 25);
			this.TXT02.MaxLength = 0;
			this.TXT02.Name = "TXT02";
			this.TXT02.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXT02.Size = new System.Drawing.Size(100, 24);
			this.TXT02.TabIndex = 2;
			// 
			// TXT03
			// 
			this.TXT03.AcceptsReturn = true;
			this.TXT03.BackColor = System.Drawing.SystemColors.Window;
			this.TXT03.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXT03.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXT03.Location = new System.Drawing.Point(10, 64);
			this.TXT03.MaxLength = 0;
			this.TXT03.Name = "TXT03";
			this.TXT03.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXT03.Size = new System.Drawing.Size(280, 24);
			this.TXT03.TabIndex = 7;
			// 
			// LBL03
			// 
			this.LBL03.BackColor = System.Drawing.SystemColors.Control;
			this.LBL03.Cursor = System.Windows.Forms.Cursors.Default;
			this.LBL03.ForeColor = System.Drawing.SystemColors.ControlText;
			this.LBL03.Location = new System.Drawing.Point(10, 50);
			this.LBL03.Name = "LBL03";
			this.LBL03.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.LBL03.Size = new System.Drawing.Size(152, 16);
			this.LBL03.TabIndex = 9;
			this.LBL03.Text = "Proprietario";
			// 
			// TXT04
			// 
			this.TXT04.AcceptsReturn = true;
			this.TXT04.BackColor = System.Drawing.SystemColors.Window;
			this.TXT04.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXT04.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXT04.Location = new System.Drawing.Point(10, 102);
			this.TXT04.MaxLength = 0;
			this.TXT04.Name = "TXT04";
			this.TXT04.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXT04.Size = new System.Drawing.Size(144, 24);
			this.TXT04.TabIndex = 9;
			// 
			// LBL04
			// 
			this.LBL04.BackColor = System.Drawing.SystemColors.Control;
			this.LBL04.Cursor = System.Windows.Forms.Cursors.Default;
			this.LBL04.ForeColor = System.Drawing.SystemColors.ControlText;
			this.LBL04.Location = new System.Drawing.Point(10, 88);
			this.LBL04.Name = "LBL04";
			this.LBL04.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.LBL04.Size = new System.Drawing.Size(144, 16);
			this.LBL04.TabIndex = 10;
			this.LBL04.Text = "Municipio";
			// 
			// TXT05
			// 
			this.TXT05.AcceptsReturn = true;
			this.TXT05.BackColor = System.Drawing.SystemColors.Window;
			this.TXT05.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXT05.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXT05.Location = new System.Drawing.Point(160, 102);
			this.TXT05.MaxLength = 0;
			this.TXT05.Name = "TXT05";
			this.TXT05.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXT05.Size = new System.Drawing.Size(40, 24);
			this.TXT05.TabIndex = 10;
			// 
			// LBL05
			// 
			this.LBL05.BackColor = System.Drawing.SystemColors.Control;
			this.LBL05.Cursor = System.Windows.Forms.Cursors.Default;
			this.LBL05.ForeColor = System.Drawing.SystemColors.ControlText;
			this.LBL05.Location = new System.Drawing.Point(159, 88);
			this.LBL05.Name = "LBL05";
			this.LBL05.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.LBL05.Size = new System.Drawing.Size(40, 16);
			this.LBL05.TabIndex = 11;
			this.LBL05.Text = "Estado";
			// 
			// TXT07
			// 
			this.TXT07.AcceptsReturn = true;
			this.TXT07.BackColor = System.Drawing.SystemColors.Window;
			this.TXT07.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXT07.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXT07.Location = new System.Drawing.Point(206, 102);
			this.TXT07.MaxLength = 0;
			this.TXT07.Name = "TXT07";
			this.TXT07.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXT07.Size = new System.Drawing.Size(84, 24);
			this.TXT07.TabIndex = 11;
			// 
			// LBL07
			// 
			this.LBL07.BackColor = System.Drawing.SystemColors.Control;
			this.LBL07.Cursor = System.Windows.Forms.Cursors.Default;
			this.LBL07.ForeColor = System.Drawing.SystemColors.ControlText;
			this.LBL07.Location = new System.Drawing.Point(206, 88);
			this.LBL07.Name = "LBL07";
			this.LBL07.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.LBL07.Size = new System.Drawing.Size(72, 16);
			this.LBL07.TabIndex = 13;
			this.LBL07.Text = "Matricula";
			// 
			// LBL06
			// 
			this.LBL06.BackColor = System.Drawing.SystemColors.Control;
			this.LBL06.Cursor = System.Windows.Forms.Cursors.Default;
			this.LBL06.ForeColor = System.Drawing.SystemColors.ControlText;
			this.LBL06.Location = new System.Drawing.Point(300, 88);
			this.LBL06.Name = "LBL06";
			this.LBL06.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.LBL06.Size = new System.Drawing.Size(120, 16);
			this.LBL06.TabIndex = 41;
			this.LBL06.Text = "Comarca";
			// 
			// GRBOX2
			// 
			this.GRBOX2.BackColor = System.Drawing.SystemColors.Control;
			this.GRBOX2.Controls.Add(this.TXT11);
			this.GRBOX2.Controls.Add(this.LBL11);
			this.GRBOX2.Controls.Add(this.Label28);
			this.GRBOX2.Controls.Add(this.ComboBox14);
			this.GRBOX2.Controls.Add(this.Label27);
			this.GRBOX2.Controls.Add(this.ComboBox12);
			this.GRBOX2.Controls.Add(this.Label21);
			this.GRBOX2.Controls.Add(this.ComboBox11);
			this.GRBOX2.Controls.Add(this.Label5);
			this.GRBOX2.Controls.Add(this.ComboBox3);
			this.GRBOX2.Controls.Add(this.Label3);
			this.GRBOX2.Controls.Add(this.Label24);
			this.GRBOX2.Controls.Add(this.ComboBox7);
			this.GRBOX2.Controls.Add(this.ComboBox4);
			this.GRBOX2.Controls.Add(this.Label4);
			this.GRBOX2.Controls.Add(this.TXT44);
			this.GRBOX2.Controls.Add(this.Label2);
			this.GRBOX2.Controls.Add(this.TXT43);
			this.GRBOX2.Controls.Add(this.Label1);
			this.GRBOX2.Controls.Add(this.Label6);
			this.GRBOX2.Controls.Add(this.Label25);
			this.GRBOX2.Controls.Add(this.ComboBox8);
			this.GRBOX2.Controls.Add(this.ComboBox9);
			this.GRBOX2.Controls.Add(this.Label10);
			this.GRBOX2.Controls.Add(this.Label11);
			this.GRBOX2.Controls.Add(this.ComboBox5);
			this.GRBOX2.Controls.Add(this.ComboBox6);
			this.GRBOX2.ForeColor = System.Drawing.SystemColors.ControlText;
			this.GRBOX2.Location = new System.Drawing.Point(604, 85);
			this.GRBOX2.Name = "GRBOX2";
			this.GRBOX2.Padding = new System.Windows.Forms.Padding(0);
			this.GRBOX2.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.GRBOX2.Size = new System.Drawing.Size(307, 279);
			this.GRBOX2.TabIndex = 2;
			this.GRBOX2.TabStop = false;
			// 
			// TXT11
			// 
			this.TXT11.Location = new System.Drawing.Point(134, 26);
			this.TXT11.Name = "TXT11";
			this.TXT11.Size = new System.Drawing.Size(112, 24);
			this.TXT11.TabIndex = 65;
			// 
			// LBL11
			// 
			this.LBL11.BackColor = System.Drawing.SystemColors.Control;
			this.LBL11.Cursor = System.Windows.Forms.Cursors.Default;
			this.LBL11.ForeColor = System.Drawing.SystemColors.ControlText;
			this.LBL11.Location = new System.Drawing.Point(134, 7);
			this.LBL11.Name = "LBL11";
			this.LBL11.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.LBL11.Size = new System.Drawing.Size(116, 16);
			this.LBL11.TabIndex = 48;
			this.LBL11.Text = "Fator KR Red.";
			this.LBL11.Visible = false;
			// 
			// Label28
			// 
			this.Label28.BackColor = System.Drawing.SystemColors.Control;
			this.Label28.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label28.Font = new System.Drawing.Font("Technic", 6.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(2));
			this.Label28.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label28.Location = new System.Drawing.Point(177, 153);
			this.Label28.Name = "Label28";
			this.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label28.Size = new System.Drawing.Size(57, 12);
			this.Label28.TabIndex = 45;
			this.Label28.Text = "NCD Geo";
			// 
			// ComboBox14
			// 
			this.ComboBox14.BackColor = System.Drawing.SystemColors.Window;
			this.ComboBox14.Cursor = System.Windows.Forms.Cursors.Default;
			this.ComboBox14.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.ComboBox14.ForeColor = System.Drawing.SystemColors.WindowText;
			this.ComboBox14.Location = new System.Drawing.Point(177, 170);
			this.ComboBox14.Name = "ComboBox14";
			this.ComboBox14.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.ComboBox14.Size = new System.Drawing.Size(50, 27);
			this.ComboBox14.TabIndex = 46;
			// 
			// Label27
			// 
			this.Label27.BackColor = System.Drawing.SystemColors.Control;
			this.Label27.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label27.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label27.Location = new System.Drawing.Point(6, 206);
			this.Label27.Name = "Label27";
			this.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label27.Size = new System.Drawing.Size(66, 16);
			this.Label27.TabIndex = 44;
			this.Label27.Text = "Fonte Texto";
			// 
			// ComboBox12
			// 
			this.ComboBox12.BackColor = System.Drawing.SystemColors.Window;
			this.ComboBox12.Cursor = System.Windows.Forms.Cursors.Default;
			this.ComboBox12.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.ComboBox12.ForeColor = System.Drawing.SystemColors.WindowText;
			this.ComboBox12.Location = new System.Drawing.Point(74, 206);
			this.ComboBox12.Name = "ComboBox12";
			this.ComboBox12.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.ComboBox12.Size = new System.Drawing.Size(115, 25);
			this.ComboBox12.TabIndex = 43;
			// 
			// Label21
			// 
			this.Label21.BackColor = System.Drawing.SystemColors.Control;
			this.Label21.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label21.Font = new System.Drawing.Font("Technic", 6.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(2));
			this.Label21.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label21.Location = new System.Drawing.Point(6, 153);
			this.Label21.Name = "Label21";
			this.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label21.Size = new System.Drawing.Size(55, 12);
			this.Label21.TabIndex = 42;
			this.Label21.Text = "NCD Azm";
			// 
			// ComboBox11
			// 
			this.ComboBox11.BackColor = System.Drawing.SystemColors.Window;
			this.ComboBox11.Cursor = System.Windows.Forms.Cursors.Default;
			this.ComboBox11.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.ComboBox11.ForeColor = System.Drawing.SystemColors.WindowText;
			this.ComboBox11.Location = new System.Drawing.Point(6, 170);
			this.ComboBox11.Name = "ComboBox11";
			this.ComboBox11.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.ComboBox11.Size = new System.Drawing.Size(50, 27);
			this.ComboBox11.TabIndex = 41;
			// 
			// Label5
			// 
			this.Label5.BackColor = System.Drawing.SystemColors.Control;
			this.Label5.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label5.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.Label5.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label5.Location = new System.Drawing.Point(93, 72);
			this.Label5.Name = "Label5";
			this.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label5.Size = new System.Drawing.Size(24, 24);
			this.Label5.TabIndex = 40;
			this.Label5.Text = "W";
			// 
			// ComboBox3
			// 
			this.ComboBox3.BackColor = System.Drawing.SystemColors.Window;
			this.ComboBox3.Cursor = System.Windows.Forms.Cursors.Default;
			this.ComboBox3.Enabled = false;
			this.ComboBox3.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.ComboBox3.ForeColor = System.Drawing.SystemColors.WindowText;
			this.ComboBox3.Location = new System.Drawing.Point(140, 72);
			this.ComboBox3.Name = "ComboBox3";
			this.ComboBox3.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.ComboBox3.Size = new System.Drawing.Size(50, 27);
			this.ComboBox3.TabIndex = 38;
			// 
			// Label3
			// 
			this.Label3.BackColor = System.Drawing.SystemColors.Control;
			this.Label3.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label3.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label3.Location = new System.Drawing.Point(6, 53);
			this.Label3.Name = "Label3";
			this.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label3.Size = new System.Drawing.Size(96, 16);
			this.Label3.TabIndex = 34;
			this.Label3.Text = "Meridiano Central";
			// 
			// Label24
			// 
			this.Label24.BackColor = System.Drawing.SystemColors.Control;
			this.Label24.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label24.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label24.Location = new System.Drawing.Point(36, 8);
			this.Label24.Name = "Label24";
			this.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label24.Size = new System.Drawing.Size(64, 16);
			this.Label24.TabIndex = 35;
			this.Label24.Text = "DATUM";
			// 
			// ComboBox7
			// 
			this.ComboBox7.BackColor = System.Drawing.SystemColors.Window;
			this.ComboBox7.Cursor = System.Windows.Forms.Cursors.Default;
			this.ComboBox7.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.ComboBox7.ForeColor = System.Drawing.SystemColors.WindowText;
			this.ComboBox7.Location = new System.Drawing.Point(6, 25);
			this.ComboBox7.Name = "ComboBox7";
			this.ComboBox7.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.ComboBox7.Size = new System.Drawing.Size(118, 25);
			this.ComboBox7.TabIndex = 36;
			// 
			// ComboBox4
			// 
			this.ComboBox4.BackColor = System.Drawing.SystemColors.Window;
			this.ComboBox4.Cursor = System.Windows.Forms.Cursors.Default;
			this.ComboBox4.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.ComboBox4.ForeColor = System.Drawing.SystemColors.WindowText;
			this.ComboBox4.Location = new System.Drawing.Point(6, 71);
			this.ComboBox4.Name = "ComboBox4";
			this.ComboBox4.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.ComboBox4.Size = new System.Drawing.Size(80, 27);
			this.ComboBox4.TabIndex = 37;
			// 
			// Label4
			// 
			this.Label4.BackColor = System.Drawing.SystemColors.Control;
			this.Label4.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label4.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label4.Location = new System.Drawing.Point(137, 54);
			this.Label4.Name = "Label4";
			this.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label4.Size = new System.Drawing.Size(57, 16);
			this.Label4.TabIndex = 39;
			this.Label4.Text = "Hemisferio";
			// 
			// TXT44
			// 
			this.TXT44.AcceptsReturn = true;
			this.TXT44.BackColor = System.Drawing.SystemColors.Window;
			this.TXT44.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXT44.Enabled = false;
			this.TXT44.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXT44.Location = new System.Drawing.Point(155, 250);
			this.TXT44.MaxLength = 0;
			this.TXT44.Name = "TXT44";
			this.TXT44.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXT44.Size = new System.Drawing.Size(65, 24);
			this.TXT44.TabIndex = 32;
			// 
			// Label2
			// 
			this.Label2.BackColor = System.Drawing.SystemColors.Control;
			this.Label2.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label2.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label2.Location = new System.Drawing.Point(156, 233);
			this.Label2.Name = "Label2";
			this.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label2.Size = new System.Drawing.Size(90, 16);
			this.Label2.TabIndex = 33;
			this.Label2.Text = "Perimetro(m)";
			// 
			// TXT43
			// 
			this.TXT43.AcceptsReturn = true;
			this.TXT43.BackColor = System.Drawing.SystemColors.Window;
			this.TXT43.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXT43.Enabled = false;
			this.TXT43.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXT43.Location = new System.Drawing.Point(6, 250);
			this.TXT43.MaxLength = 0;
			this.TXT43.Name = "TXT43";
			this.TXT43.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXT43.Size = new System.Drawing.Size(113, 24);
			this.TXT43.TabIndex = 30;
			// 
			// Label1
			// 
			this.Label1.BackColor = System.Drawing.SystemColors.Control;
			this.Label1.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label1.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label1.Location = new System.Drawing.Point(18, 233);
			this.Label1.Name = "Label1";
			this.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label1.Size = new System.Drawing.Size(106, 16);
			this.Label1.TabIndex = 31;
			this.Label1.Text = "Area (ha) / (m²)";
			// 
			// Label6
			// 
			this.Label6.BackColor = System.Drawing.SystemColors.Control;
			this.Label6.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label6.Font = new System.Drawing.Font("Technic", 6.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(2));
			this.Label6.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label6.Location = new System.Drawing.Point(61, 153);
			this.Label6.Name = "Label6";
			this.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label6.Size = new System.Drawing.Size(55, 12);
			this.Label6.TabIndex = 9;
			this.Label6.Text = "NCD Dist";
			// 
			// Label25
			// 
			this.Label25.BackColor = System.Drawing.SystemColors.Control;
			this.Label25.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label25.Font = new System.Drawing.Font("Technic", 6.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(2));
			this.Label25.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label25.Location = new System.Drawing.Point(121, 153);
			this.Label25.Name = "Label25";
			this.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label25.Size = new System.Drawing.Size(57, 12);
			this.Label25.TabIndex = 10;
			this.Label25.Text = "NCD Coor";
			// 
			// ComboBox8
			// 
			this.ComboBox8.BackColor = System.Drawing.SystemColors.Window;
			this.ComboBox8.Cursor = System.Windows.Forms.Cursors.Default;
			this.ComboBox8.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.ComboBox8.ForeColor = System.Drawing.SystemColors.WindowText;
			this.ComboBox8.Location = new System.Drawing.Point(64, 170);
			this.ComboBox8.Name = "ComboBox8";
			this.ComboBox8.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.ComboBox8.Size = new System.Drawing.Size(50, 27);
			this.ComboBox8.TabIndex = 23;
			// 
			// ComboBox9
			// 
			this.ComboBox9.BackColor = System.Drawing.SystemColors.Window;
			this.ComboBox9.Cursor = System.Windows.Forms.Cursors.Default;
			this.ComboBox9.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.ComboBox9.ForeColor = System.Drawing.SystemColors.WindowText;
			this.ComboBox9.Location = new System.Drawing.Point(121, 170);
			this.ComboBox9.Name = "ComboBox9";
			this.ComboBox9.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.ComboBox9.Size = new System.Drawing.Size(50, 27);
			this.ComboBox9.TabIndex = 24;
			// 
			// Label10
			// 
			this.Label10.BackColor = System.Drawing.SystemColors.Control;
			this.Label10.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label10.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label10.Location = new System.Drawing.Point(3, 97);
			this.Label10.Name = "Label10";
			this.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label10.Size = new System.Drawing.Size(72, 19);
			this.Label10.TabIndex = 1;
			this.Label10.Text = "Escala=> 1:";
			// 
			// Label11
			// 
			this.Label11.BackColor = System.Drawing.SystemColors.Control;
			this.Label11.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label11.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label11.Location = new System.Drawing.Point(118, 98);
			this.Label11.Name = "Label11";
			this.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label11.Size = new System.Drawing.Size(60, 18);
			this.Label11.TabIndex = 2;
			this.Label11.Text = "Formato";
			// 
			// ComboBox5
			// 
			this.ComboBox5.BackColor = System.Drawing.SystemColors.Window;
			this.ComboBox5.Cursor = System.Windows.Forms.Cursors.Default;
			this.ComboBox5.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.ComboBox5.ForeColor = System.Drawing.SystemColors.WindowText;
			this.ComboBox5.Location = new System.Drawing.Point(6, 119);
			this.ComboBox5.Name = "ComboBox5";
			this.ComboBox5.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.ComboBox5.Size = new System.Drawing.Size(80, 27);
			this.ComboBox5.TabIndex = 21;
			// 
			// ComboBox6
			// 
			this.ComboBox6.BackColor = System.Drawing.SystemColors.Window;
			this.ComboBox6.Cursor = System.Windows.Forms.Cursors.Default;
			this.ComboBox6.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.ComboBox6.ForeColor = System.Drawing.SystemColors.WindowText;
			this.ComboBox6.Location = new System.Drawing.Point(118, 120);
			this.ComboBox6.Name = "ComboBox6";
			this.ComboBox6.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.ComboBox6.Size = new System.Drawing.Size(72, 27);
			this.ComboBox6.TabIndex = 22;
			// 
			// GRBOX3
			// 
			this.GRBOX3.BackColor = System.Drawing.SystemColors.Control;
			this.GRBOX3.Controls.Add(this.TXTCOORDZ);
			this.GRBOX3.Controls.Add(this.TXTPONTO);
			this.GRBOX3.Controls.Add(this.TXTCONFRONTANTE);
			this.GRBOX3.Controls.Add(this.LBPONTOS);
			this.GRBOX3.Controls.Add(this.Label22);
			this.GRBOX3.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.GRBOX3.ForeColor = System.Drawing.SystemColors.ControlText;
			this.GRBOX3.Location = new System.Drawing.Point(17, 370);
			this.GRBOX3.Name = "GRBOX3";
			this.GRBOX3.Padding = new System.Windows.Forms.Padding(0);
			this.GRBOX3.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.GRBOX3.Size = new System.Drawing.Size(894, 214);
			this.GRBOX3.TabIndex = 3;
			this.GRBOX3.TabStop = false;
			// 
			// TXTCOORDZ
			// 
			this.TXTCOORDZ.AcceptsReturn = true;
			this.TXTCOORDZ.BackColor = System.Drawing.SystemColors.Window;
			this.TXTCOORDZ.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXTCOORDZ.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.TXTCOORDZ.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXTCOORDZ.Location = new System.Drawing.Point(436, 13);
			this.TXTCOORDZ.MaxLength = 11;
			this.TXTCOORDZ.Name = "TXTCOORDZ";
			this.TXTCOORDZ.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXTCOORDZ.Size = new System.Drawing.Size(83, 24);
			this.TXTCOORDZ.TabIndex = 38;
			// 
			// TXTPONTO
			// 
			this.TXTPONTO.AcceptsReturn = true;
			this.TXTPONTO.BackColor = System.Drawing.SystemColors.Window;
			this.TXTPONTO.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXTPONTO.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.TXTPONTO.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXTPONTO.Location = new System.Drawing.Point(19, 16);
			this.TXTPONTO.MaxLength = 11;
			this.TXTPONTO.Name = "TXTPONTO";
			this.TXTPONTO.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXTPONTO.Size = new System.Drawing.Size(94, 24);
			this.TXTPONTO.TabIndex = 34;
			// 
			// TXTCONFRONTANTE
			// 
			this.TXTCONFRONTANTE.AcceptsReturn = true;
			this.TXTCONFRONTANTE.AllowDrop = true;
			this.TXTCONFRONTANTE.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
			this.TXTCONFRONTANTE.BackColor = System.Drawing.SystemColors.Window;
			this.TXTCONFRONTANTE.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXTCONFRONTANTE.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.TXTCONFRONTANTE.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXTCONFRONTANTE.Location = new System.Drawing.Point(525, 13);
			this.TXTCONFRONTANTE.MaxLength = 0;
			this.TXTCONFRONTANTE.Name = "TXTCONFRONTANTE";
			this.TXTCONFRONTANTE.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXTCONFRONTANTE.Size = new System.Drawing.Size(359, 24);
			this.TXTCONFRONTANTE.TabIndex = 36;
			// 
			// LBPONTOS
			// 
			this.LBPONTOS.AllowDrop = true;
			this.LBPONTOS.Anchor = (System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right);
			this.LBPONTOS.BackColor = System.Drawing.SystemColors.Window;
			this.LBPONTOS.Cursor = System.Windows.Forms.Cursors.Default;
			this.LBPONTOS.Font = new System.Drawing.Font("Lucida Console", 7.8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.LBPONTOS.ForeColor = System.Drawing.SystemColors.WindowText;
			this.LBPONTOS.Location = new System.Drawing.Point(9, 77);
			this.LBPONTOS.Name = "LBPONTOS";
			this.LBPONTOS.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.LBPONTOS.Size = new System.Drawing.Size(875, 134);
			this.LBPONTOS.TabIndex = 0;
			// 
			// Label22
			// 
			this.Label22.BackColor = System.Drawing.SystemColors.Control;
			this.Label22.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label22.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.Label22.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label22.Location = new System.Drawing.Point(11, 48);
			this.Label22.Name = "Label22";
			this.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label22.Size = new System.Drawing.Size(873, 26);
			this.Label22.TabIndex = 16;
			this.Label22.Text = "Vertice     Ponto    Distancia     Azimute     E=Coord X     N=Coord Y    H=Co" +
"ord Z    Confrontante............................................";
			// 
			// TXTSITUACAO
			// 
			this.TXTSITUACAO.AcceptsReturn = true;
			this.TXTSITUACAO.BackColor = System.Drawing.SystemColors.Window;
			this.TXTSITUACAO.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXTSITUACAO.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.TXTSITUACAO.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXTSITUACAO.Location = new System.Drawing.Point(1113, 511);
			this.TXTSITUACAO.MaxLength = 0;
			this.TXTSITUACAO.Name = "TXTSITUACAO";
			this.TXTSITUACAO.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXTSITUACAO.Size = new System.Drawing.Size(107, 24);
			this.TXTSITUACAO.TabIndex = 35;
			// 
			// ComboBox2
			// 
			this.ComboBox2.BackColor = System.Drawing.SystemColors.Window;
			this.ComboBox2.Cursor = System.Windows.Forms.Cursors.Default;
			this.ComboBox2.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.ComboBox2.ForeColor = System.Drawing.SystemColors.WindowText;
			this.ComboBox2.Location = new System.Drawing.Point(1113, 487);
			this.ComboBox2.Name = "ComboBox2";
			this.ComboBox2.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.ComboBox2.Size = new System.Drawing.Size(107, 25);
			this.ComboBox2.TabIndex = 32;
			// 
			// ComboBox33
			// 
			this.ComboBox33.BackColor = System.Drawing.SystemColors.Window;
			this.ComboBox33.Cursor = System.Windows.Forms.Cursors.Default;
			this.ComboBox33.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.ComboBox33.ForeColor = System.Drawing.SystemColors.WindowText;
			this.ComboBox33.Location = new System.Drawing.Point(1113, 546);
			this.ComboBox33.Name = "ComboBox33";
			this.ComboBox33.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.ComboBox33.Size = new System.Drawing.Size(107, 25);
			this.ComboBox33.TabIndex = 33;
			// 
			// Label12
			// 
			this.Label12.BackColor = System.Drawing.SystemColors.Control;
			this.Label12.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label12.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.Label12.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label12.Location = new System.Drawing.Point(1113, 433);
			this.Label12.Name = "Label12";
			this.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label12.Size = new System.Drawing.Size(64, 12);
			this.Label12.TabIndex = 6;
			this.Label12.Text = "Ponto";
			// 
			// Label13
			// 
			this.Label13.BackColor = System.Drawing.SystemColors.Control;
			this.Label13.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label13.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.Label13.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label13.Location = new System.Drawing.Point(1113, 473);
			this.Label13.Name = "Label13";
			this.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label13.Size = new System.Drawing.Size(64, 12);
			this.Label13.TabIndex = 7;
			this.Label13.Text = "Situação";
			// 
			// Label14
			// 
			this.Label14.BackColor = System.Drawing.SystemColors.Control;
			this.Label14.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label14.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.Label14.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label14.Location = new System.Drawing.Point(1113, 532);
			this.Label14.Name = "Label14";
			this.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label14.Size = new System.Drawing.Size(96, 12);
			this.Label14.TabIndex = 8;
			this.Label14.Text = "Confrontante";
			// 
			// ComboBox1
			// 
			this.ComboBox1.BackColor = System.Drawing.SystemColors.Window;
			this.ComboBox1.Cursor = System.Windows.Forms.Cursors.Default;
			this.ComboBox1.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.ComboBox1.ForeColor = System.Drawing.SystemColors.WindowText;
			this.ComboBox1.Location = new System.Drawing.Point(1113, 447);
			this.ComboBox1.Name = "ComboBox1";
			this.ComboBox1.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.ComboBox1.Size = new System.Drawing.Size(80, 25);
			this.ComboBox1.TabIndex = 31;
			// 
			// GRBOX4
			// 
			this.GRBOX4.BackColor = System.Drawing.SystemColors.Control;
			this.GRBOX4.Controls.Add(this.CMDVIDEOAULAS);
			this.GRBOX4.Controls.Add(this.CMDGERARMEMORIALRTF);
			this.GRBOX4.Controls.Add(this.CMDNOVODADOS);
			this.GRBOX4.Controls.Add(this.CMDSAIR);
			this.GRBOX4.Controls.Add(this.CMDINSERIRFORMATO);
			this.GRBOX4.Controls.Add(this.CMDGERARMEMORIALDOC);
			this.GRBOX4.Controls.Add(this.CMDQUADROANALITICO);
			this.GRBOX4.Controls.Add(this.CMDSALVARDADOS);
			this.GRBOX4.Controls.Add(this.CMDSELECIONARPOLILINHA);
			this.GRBOX4.Controls.Add(this.CMDABRIRDADOS);
			this.GRBOX4.ForeColor = System.Drawing.SystemColors.ControlText;
			this.GRBOX4.Location = new System.Drawing.Point(17, 590);
			this.GRBOX4.Name = "GRBOX4";
			this.GRBOX4.Padding = new System.Windows.Forms.Padding(0);
			this.GRBOX4.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.GRBOX4.Size = new System.Drawing.Size(894, 119);
			this.GRBOX4.TabIndex = 0;
			this.GRBOX4.TabStop = false;
			// 
			// CMDVIDEOAULAS
			// 
			this.CMDVIDEOAULAS.BackColor = System.Drawing.Color.LightGray;
			this.CMDVIDEOAULAS.Cursor = System.Windows.Forms.Cursors.Default;
			this.CMDVIDEOAULAS.Font = new System.Drawing.Font("TechnicBold", 8.999999F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(2));
			this.CMDVIDEOAULAS.ForeColor = System.Drawing.SystemColors.ControlText;
			this.CMDVIDEOAULAS.Location = new System.Drawing.Point(751, 6);
			this.CMDVIDEOAULAS.Name = "CMDVIDEOAULAS";
			this.CMDVIDEOAULAS.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.CMDVIDEOAULAS.Size = new System.Drawing.Size(120, 50);
			this.CMDVIDEOAULAS.TabIndex = 52;
			this.CMDVIDEOAULAS.Text = "VIDEO \r\nAULAS";
			this.CMDVIDEOAULAS.UseVisualStyleBackColor = false;
			// 
			// CMDGERARMEMORIALRTF
			// 
			this.CMDGERARMEMORIALRTF.BackColor = System.Drawing.Color.LightGray;
			this.CMDGERARMEMORIALRTF.Cursor = System.Windows.Forms.Cursors.Default;
			this.CMDGERARMEMORIALRTF.Font = new System.Drawing.Font("TechnicBold", 8.999999F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(2));
			this.CMDGERARMEMORIALRTF.ForeColor = System.Drawing.SystemColors.ControlText;
			this.CMDGERARMEMORIALRTF.Location = new System.Drawing.Point(566, 59);
			this.CMDGERARMEMORIALRTF.Name = "CMDGERARMEMORIALRTF";
			this.CMDGERARMEMORIALRTF.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.CMDGERARMEMORIALRTF.Size = new System.Drawing.Size(150, 50);
			this.CMDGERARMEMORIALRTF.TabIndex = 51;
			this.CMDGERARMEMORIALRTF.Text = "MEMORIAL +RTF\r\nLibreOffice\r\n";
			this.CMDGERARMEMORIALRTF.UseVisualStyleBackColor = false;
			// 
			// CMDNOVODADOS
			// 
			this.CMDNOVODADOS.BackColor = System.Drawing.Color.LightGray;
			this.CMDNOVODADOS.Cursor = System.Windows.Forms.Cursors.Default;
			this.CMDNOVODADOS.Font = new System.Drawing.Font("TechnicBold", 8.999999F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(2));
			this.CMDNOVODADOS.ForeColor = System.Drawing.SystemColors.ControlText;
			this.CMDNOVODADOS.Location = new System.Drawing.Point(19, 7);
			this.CMDNOVODADOS.Name = "CMDNOVODADOS";
			this.CMDNOVODADOS.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.CMDNOVODADOS.Size = new System.Drawing.Size(130, 50);
			this.CMDNOVODADOS.TabIndex = 41;
			this.CMDNOVODADOS.Text = "NOVOS \r\nDADOS";
			this.CMDNOVODADOS.UseVisualStyleBackColor = false;
			// 
			// CMDSAIR
			// 
			this.CMDSAIR.BackColor = System.Drawing.Color.LightGray;
			this.CMDSAIR.Cursor = System.Windows.Forms.Cursors.Default;
			this.CMDSAIR.Font = new System.Drawing.Font("TechnicBold", 8.999999F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(2));
			this.CMDSAIR.ForeColor = System.Drawing.SystemColors.ControlText;
			this.CMDSAIR.Location = new System.Drawing.Point(751, 59);
			this.CMDSAIR.Name = "CMDSAIR";
			this.CMDSAIR.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.CMDSAIR.Size = new System.Drawing.Size(120, 50);
			this.CMDSAIR.TabIndex = 50;
			this.CMDSAIR.Text = "SAIR";
			this.CMDSAIR.UseVisualStyleBackColor = false;
			// 
			// CMDINSERIRFORMATO
			// 
			this.CMDINSERIRFORMATO.BackColor = System.Drawing.Color.LightGray;
			this.CMDINSERIRFORMATO.Cursor = System.Windows.Forms.Cursors.Default;
			this.CMDINSERIRFORMATO.Font = new System.Drawing.Font("TechnicBold", 8.999999F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(2));
			this.CMDINSERIRFORMATO.ForeColor = System.Drawing.SystemColors.ControlText;
			this.CMDINSERIRFORMATO.Location = new System.Drawing.Point(399, 7);
			this.CMDINSERIRFORMATO.Name = "CMDINSERIRFORMATO";
			this.CMDINSERIRFORMATO.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.CMDINSERIRFORMATO.Size = new System.Drawing.Size(130, 50);
			this.CMDINSERIRFORMATO.TabIndex = 45;
			this.CMDINSERIRFORMATO.Text = "INSERIR FORMATO";
			this.CMDINSERIRFORMATO.UseVisualStyleBackColor = false;
			// 
			// CMDGERARMEMORIALDOC
			// 
			this.CMDGERARMEMORIALDOC.BackColor = System.Drawing.Color.LightGray;
			this.CMDGERARMEMORIALDOC.Cursor = System.Windows.Forms.Cursors.Default;
			this.CMDGERARMEMORIALDOC.Font = new System.Drawing.Font("TechnicBold", 8.999999F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(2));
			this.CMDGERARMEMORIALDOC.ForeColor = System.Drawing.SystemColors.ControlText;
			this.CMDGERARMEMORIALDOC.Location = new System.Drawing.Point(566, 7);
			this.CMDGERARMEMORIALDOC.Name = "CMDGERARMEMORIALDOC";
			this.CMDGERARMEMORIALDOC.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.CMDGERARMEMORIALDOC.Size = new System.Drawing.Size(150, 50);
			this.CMDGERARMEMORIALDOC.TabIndex = 47;
			this.CMDGERARMEMORIALDOC.Text = "MEMORIAL -DOC\r\nMSOoffice\r\n";
			this.CMDGERARMEMORIALDOC.UseVisualStyleBackColor = false;
			// 
			// CMDQUADROANALITICO
			// 
			this.CMDQUADROANALITICO.BackColor = System.Drawing.Color.LightGray;
			this.CMDQUADROANALITICO.Cursor = System.Windows.Forms.Cursors.Default;
			this.CMDQUADROANALITICO.Font = new System.Drawing.Font("TechnicBold", 8.999999F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(2));
			this.CMDQUADROANALITICO.ForeColor = System.Drawing.SystemColors.ControlText;
			this.CMDQUADROANALITICO.Location = new System.Drawing.Point(399, 59);
			this.CMDQUADROANALITICO.Name = "CMDQUADROANALITICO";
			this.CMDQUADROANALITICO.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.CMDQUADROANALITICO.Size = new System.Drawing.Size(130, 50);
			this.CMDQUADROANALITICO.TabIndex = 46;
			this.CMDQUADROANALITICO.Text = "QUADRO ANALITICO";
			this.CMDQUADROANALITICO.UseVisualStyleBackColor = false;
			// 
			// CMDSALVARDADOS
			// 
			this.CMDSALVARDADOS.BackColor = System.Drawing.Color.LightGray;
			this.CMDSALVARDADOS.Cursor = System.Windows.Forms.Cursors.Default;
			this.CMDSALVARDADOS.Font = new System.Drawing.Font("TechnicBold", 8.999999F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(2));
			this.CMDSALVARDADOS.ForeColor = System.Drawing.SystemColors.ControlText;
			this.CMDSALVARDADOS.Location = new System.Drawing.Point(196, 63);
			this.CMDSALVARDADOS.Name = "CMDSALVARDADOS";
			this.CMDSALVARDADOS.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.CMDSALVARDADOS.Size = new System.Drawing.Size(130, 50);
			this.CMDSALVARDADOS.TabIndex = 44;
			this.CMDSALVARDADOS.Text = "SALVAR\r\nDADOS";
			this.CMDSALVARDADOS.UseVisualStyleBackColor = false;
			// 
			// CMDSELECIONARPOLILINHA
			// 
			this.CMDSELECIONARPOLILINHA.BackColor = System.Drawing.Color.LightGray;
			this.CMDSELECIONARPOLILINHA.Cursor = System.Windows.Forms.Cursors.Default;
			this.CMDSELECIONARPOLILINHA.Font = new System.Drawing.Font("TechnicBold", 8.999999F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(2));
			this.CMDSELECIONARPOLILINHA.ForeColor = System.Drawing.SystemColors.ControlText;
			this.CMDSELECIONARPOLILINHA.Location = new System.Drawing.Point(196, 7);
			this.CMDSELECIONARPOLILINHA.Name = "CMDSELECIONARPOLILINHA";
			this.CMDSELECIONARPOLILINHA.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.CMDSELECIONARPOLILINHA.Size = new System.Drawing.Size(130, 50);
			this.CMDSELECIONARPOLILINHA.TabIndex = 43;
			this.CMDSELECIONARPOLILINHA.Text = "SELECIONAR POLILINHA";
			this.CMDSELECIONARPOLILINHA.UseVisualStyleBackColor = false;
			// 
			// CMDABRIRDADOS
			// 
			this.CMDABRIRDADOS.BackColor = System.Drawing.Color.LightGray;
			this.CMDABRIRDADOS.Cursor = System.Windows.Forms.Cursors.Default;
			this.CMDABRIRDADOS.Font = new System.Drawing.Font("TechnicBold", 8.999999F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(2));
			this.CMDABRIRDADOS.ForeColor = System.Drawing.SystemColors.ControlText;
			this.CMDABRIRDADOS.Location = new System.Drawing.Point(19, 63);
			this.CMDABRIRDADOS.Name = "CMDABRIRDADOS";
			this.CMDABRIRDADOS.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.CMDABRIRDADOS.Size = new System.Drawing.Size(130, 50);
			this.CMDABRIRDADOS.TabIndex = 42;
			this.CMDABRIRDADOS.Text = "ABRIR\r\nDADOS";
			this.CMDABRIRDADOS.UseVisualStyleBackColor = false;
			// 
			// OpenFileDialog1
			// 
			this.OpenFileDialog1.FileName = "OpenFileDialog1";
			// 
			// LBLVSXIDELIC
			// 
			this.LBLVSXIDELIC.Anchor = System.Windows.Forms.AnchorStyles.Top;
			this.LBLVSXIDELIC.AutoSize = true;
			this.LBLVSXIDELIC.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.LBLVSXIDELIC.ImageAlign = System.Drawing.ContentAlignment.TopCenter;
			this.LBLVSXIDELIC.Location = new System.Drawing.Point(124, 546);
			this.LBLVSXIDELIC.Name = "LBLVSXIDELIC";
			this.LBLVSXIDELIC.Size = new System.Drawing.Size(0, 21);
			this.LBLVSXIDELIC.TabIndex = 4;
			this.LBLVSXIDELIC.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			// 
			// GRBOX1
			// 
			this.GRBOX1.BackColor = System.Drawing.SystemColors.Control;
			this.GRBOX1.Controls.Add(this.LBL84);
			this.GRBOX1.Controls.Add(this.LBL83);
			this.GRBOX1.Controls.Add(this.TXT84);
			this.GRBOX1.Controls.Add(this.TXT83);
			this.GRBOX1.Controls.Add(this.LBL82);
			this.GRBOX1.Controls.Add(this.TXT82);
			this.GRBOX1.Controls.Add(this.LBL81);
			this.GRBOX1.Controls.Add(this.TXT81);
			this.GRBOX1.Controls.Add(this.CMDSELECIONARLIMITES);
			this.GRBOX1.ForeColor = System.Drawing.SystemColors.ControlText;
			this.GRBOX1.Location = new System.Drawing.Point(17, 269);
			this.GRBOX1.Name = "GRBOX1";
			this.GRBOX1.Padding = new System.Windows.Forms.Padding(0);
			this.GRBOX1.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.GRBOX1.Size = new System.Drawing.Size(581, 95);
			this.GRBOX1.TabIndex = 60;
			this.GRBOX1.TabStop = false;
			// 
			// LBL84
			// 
			this.LBL84.BackColor = System.Drawing.SystemColors.Control;
			this.LBL84.Cursor = System.Windows.Forms.Cursors.Default;
			this.LBL84.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.LBL84.ForeColor = System.Drawing.SystemColors.ControlText;
			this.LBL84.Location = new System.Drawing.Point(109, 75);
			this.LBL84.Name = "LBL84";
			this.LBL84.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.LBL84.Size = new System.Drawing.Size(53, 16);
			this.LBL84.TabIndex = 68;
			this.LBL84.Text = "OESTE:";
			// 
			// LBL83
			// 
			this.LBL83.BackColor = System.Drawing.SystemColors.Control;
			this.LBL83.Cursor = System.Windows.Forms.Cursors.Default;
			this.LBL83.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.LBL83.ForeColor = System.Drawing.SystemColors.ControlText;
			this.LBL83.Location = new System.Drawing.Point(109, 54);
			this.LBL83.Name = "LBL83";
			this.LBL83.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.LBL83.Size = new System.Drawing.Size(53, 16);
			this.LBL83.TabIndex = 67;
			this.LBL83.Text = "   ESTE:";
			// 
			// TXT84
			// 
			this.TXT84.AcceptsReturn = true;
			this.TXT84.BackColor = System.Drawing.SystemColors.Window;
			this.TXT84.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXT84.Enabled = false;
			this.TXT84.Font = new System.Drawing.Font("Tahoma", 6F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.TXT84.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXT84.Location = new System.Drawing.Point(167, 74);
			this.TXT84.MaxLength = 0;
			this.TXT84.Name = "TXT84";
			this.TXT84.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXT84.Size = new System.Drawing.Size(314, 20);
			this.TXT84.TabIndex = 66;
			// 
			// TXT83
			// 
			this.TXT83.AcceptsReturn = true;
			this.TXT83.BackColor = System.Drawing.SystemColors.Window;
			this.TXT83.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXT83.Enabled = false;
			this.TXT83.Font = new System.Drawing.Font("Tahoma", 6F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.TXT83.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXT83.Location = new System.Drawing.Point(167, 53);
			this.TXT83.MaxLength = 0;
			this.TXT83.Name = "TXT83";
			this.TXT83.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXT83.Size = new System.Drawing.Size(314, 20);
			this.TXT83.TabIndex = 65;
			// 
			// LBL82
			// 
			this.LBL82.BackColor = System.Drawing.SystemColors.Control;
			this.LBL82.Cursor = System.Windows.Forms.Cursors.Default;
			this.LBL82.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.LBL82.ForeColor = System.Drawing.SystemColors.ControlText;
			this.LBL82.Location = new System.Drawing.Point(109, 32);
			this.LBL82.Name = "LBL82";
			this.LBL82.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.LBL82.Size = new System.Drawing.Size(53, 16);
			this.LBL82.TabIndex = 64;
			this.LBL82.Text = "     SUL:";
			// 
			// TXT82
			// 
			this.TXT82.AcceptsReturn = true;
			this.TXT82.BackColor = System.Drawing.SystemColors.Window;
			this.TXT82.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXT82.Enabled = false;
			this.TXT82.Font = new System.Drawing.Font("Tahoma", 6F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.TXT82.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXT82.Location = new System.Drawing.Point(167, 30);
			this.TXT82.MaxLength = 0;
			this.TXT82.Name = "TXT82";
			this.TXT82.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXT82.Size = new System.Drawing.Size(314, 20);
			this.TXT82.TabIndex = 63;
			// 
			// LBL81
			// 
			this.LBL81.BackColor = System.Drawing.SystemColors.Control;
			this.LBL81.Cursor = System.Windows.Forms.Cursors.Default;
			this.LBL81.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.LBL81.ForeColor = System.Drawing.SystemColors.ControlText;
			this.LBL81.Location = new System.Drawing.Point(109, 15);
			this.LBL81.Name = "LBL81";
			this.LBL81.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.LBL81.Size = new System.Drawing.Size(53, 16);
			this.LBL81.TabIndex = 62;
			this.LBL81.Text = "NORTE:";
			// 
			// TXT81
			// 
			this.TXT81.AcceptsReturn = true;
			this.TXT81.BackColor = System.Drawing.SystemColors.Window;
			this.TXT81.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.TXT81.Enabled = false;
			this.TXT81.Font = new System.Drawing.Font("Tahoma", 6F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.TXT81.ForeColor = System.Drawing.SystemColors.WindowText;
			this.TXT81.Location = new System.Drawing.Point(167, 9);
			this.TXT81.MaxLength = 0;
			this.TXT81.Name = "TXT81";
			this.TXT81.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TXT81.Size = new System.Drawing.Size(314, 20);
			this.TXT81.TabIndex = 61;
			// 
			// CMDSELECIONARLIMITES
			// 
			this.CMDSELECIONARLIMITES.BackColor = System.Drawing.SystemColors.Control;
			this.CMDSELECIONARLIMITES.Cursor = System.Windows.Forms.Cursors.Default;
			this.CMDSELECIONARLIMITES.Enabled = false;
			this.CMDSELECIONARLIMITES.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.CMDSELECIONARLIMITES.ForeColor = System.Drawing.SystemColors.ControlText;
			this.CMDSELECIONARLIMITES.Location = new System.Drawing.Point(11, 32);
			this.CMDSELECIONARLIMITES.Name = "CMDSELECIONARLIMITES";
			this.CMDSELECIONARLIMITES.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.CMDSELECIONARLIMITES.Size = new System.Drawing.Size(83, 41);
			this.CMDSELECIONARLIMITES.TabIndex = 60;
			this.CMDSELECIONARLIMITES.Text = "SELECIONAR LIMITES";
			this.CMDSELECIONARLIMITES.UseVisualStyleBackColor = false;
			// 
			// ComboBox10
			// 
			this.ComboBox10.BackColor = System.Drawing.Color.Silver;
			this.ComboBox10.Cursor = System.Windows.Forms.Cursors.Default;
			this.ComboBox10.Font = new System.Drawing.Font("Lucida Console", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.ComboBox10.ForeColor = System.Drawing.SystemColors.WindowText;
			this.ComboBox10.Location = new System.Drawing.Point(17, 45);
			this.ComboBox10.Name = "ComboBox10";
			this.ComboBox10.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.ComboBox10.Size = new System.Drawing.Size(894, 28);
			this.ComboBox10.TabIndex = 36;
			// 
			// CMDEDITDOC
			// 
			this.CMDEDITDOC.BackColor = System.Drawing.SystemColors.Control;
			this.CMDEDITDOC.Cursor = System.Windows.Forms.Cursors.Default;
			this.CMDEDITDOC.Font = new System.Drawing.Font("TechnicBold", 8.999999F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(2));
			this.CMDEDITDOC.ForeColor = System.Drawing.SystemColors.ControlText;
			this.CMDEDITDOC.Location = new System.Drawing.Point(17, 12);
			this.CMDEDITDOC.Name = "CMDEDITDOC";
			this.CMDEDITDOC.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.CMDEDITDOC.Size = new System.Drawing.Size(431, 27);
			this.CMDEDITDOC.TabIndex = 61;
			this.CMDEDITDOC.Text = "Editar Cabeçalho e Rodapé .DOC - MSOffice";
			this.CMDEDITDOC.UseVisualStyleBackColor = false;
			// 
			// CMDEDITRTF
			// 
			this.CMDEDITRTF.BackColor = System.Drawing.SystemColors.Control;
			this.CMDEDITRTF.Cursor = System.Windows.Forms.Cursors.Default;
			this.CMDEDITRTF.Font = new System.Drawing.Font("TechnicBold", 8.999999F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(2));
			this.CMDEDITRTF.ForeColor = System.Drawing.SystemColors.ControlText;
			this.CMDEDITRTF.Location = new System.Drawing.Point(457, 12);
			this.CMDEDITRTF.Name = "CMDEDITRTF";
			this.CMDEDITRTF.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.CMDEDITRTF.Size = new System.Drawing.Size(453, 27);
			this.CMDEDITRTF.TabIndex = 62;
			this.CMDEDITRTF.Text = "Editar Cabeçalho e Rodapé .RTF - LibreOffice";
			this.CMDEDITRTF.UseVisualStyleBackColor = false;
			// 
			// FormMEMORIALGERAL
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(8F, 17F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.BackColor = System.Drawing.SystemColors.ActiveCaption;
			this.ClientSize = new System.Drawing.Size(927, 711);
			this.Controls.Add(this.CMDEDITRTF);
			this.Controls.Add(this.CMDEDITDOC);
			this.Controls.Add(this.GRBOX1);
			this.Controls.Add(this.ComboBox10);
			this.Controls.Add(this.GRBOX_GERAL);
			this.Controls.Add(this.LBLVSXIDELIC);
			this.Controls.Add(this.Label12);
			this.Controls.Add(this.TXTSITUACAO);
			this.Controls.Add(this.ComboBox2);
			this.Controls.Add(this.GRBOX2);
			this.Controls.Add(this.Label13);
			this.Controls.Add(this.GRBOX3);
			this.Controls.Add(this.GRBOX4);
			this.Controls.Add(this.ComboBox33);
			this.Controls.Add(this.ComboBox1);
			this.Controls.Add(this.Label14);
			this.Cursor = System.Windows.Forms.Cursors.Default;
			this.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.Location = new System.Drawing.Point(3, 22);
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.MinimumSize = new System.Drawing.Size(945, 735);
			this.Name = "FormMEMORIALGERAL";
			this.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "MEMORIAL GERAL";
			this.GRBOX_GERAL.ResumeLayout(false);
			this.GRBOX_GERAL.PerformLayout();
			this.GRBOX2.ResumeLayout(false);
			this.GRBOX2.PerformLayout();
			this.GRBOX3.ResumeLayout(false);
			this.GRBOX3.PerformLayout();
			this.GRBOX4.ResumeLayout(false);
			this.GRBOX1.ResumeLayout(false);
			this.GRBOX1.PerformLayout();
			this.ResumeLayout(false);
			this.PerformLayout();
		}
	}
}
