using System;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;
using Gssoft.Gscad.ApplicationServices;
using Gssoft.Gscad.EditorInput;
using Gssoft.Gscad.Runtime;
using Gssoft.Gscad.DatabaseServices;
using Gssoft.Gscad.Geometry;
using Gssoft.Gscad.Colors;
using System.Security.Cryptography;
using Newtonsoft.Json;
using Gssoft.Gscad.GraphicsInterface;
using Section = Gssoft.Gscad.DatabaseServices.Section;
using Line = Gssoft.Gscad.DatabaseServices.Line;
using RasterImage = Gssoft.Gscad.DatabaseServices.RasterImage;
using Gssoft.Gscad.Interop.Common;
using Gssoft.Gscad.Internal;

namespace MEMORIALINCRA
{
	[global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
	public partial class FormMEMORIALINCRA : Form
	{
		System.ComponentModel.IContainer components;
		
		private FORMBD FRM = new FORMBD();
		private bool FLAGFECHOU = false;
		
		private double PI = 3.14159265358979;
		
		private string[] XVERTICE = new string[100000];
		private string[] XPONTO = new string[100000];
		private string[] XDISTANCIA = new string[100000];
		private string[] XAZIMUTE = new string[100000];
		private string[] XCOORDX = new string[100000];
		private string[] XCOORDY = new string[100000];
		private string[] XCOORDZ = new string[100000];
		private string[] XSGX = new string[100000];
		private string[] XSGY = new string[100000];
		private string[] XSGZ = new string[100000];
		private string[] XSITUACAO = new string[100000];
		private string[] XCONFRONTA = new string[100000];
		private string[] XFESCALA = new string[100000];
		private string[] XLATITUDE = new string[100000];
		private string[] XLONGITUDE = new string[100000];
		private string[] XRAIO = new string[100000];
		private string[] XCOMP = new string[100000];
		private string[] XHANDLE = new string[100000];
		private string[] XCOORDTLX = new string[10000];
		private string[] XCOORDTLY = new string[10000];
		private string[] XCOORDTLZ = new string[10000];
		private string[] XLATDEC = new string[10000];
		private string[] XLONDEC = new string[10000];
		private string[] XDISTUTM = new string[10000];
		private string[] XDISTTL = new string[10000];
		private string[] XAZMUTM = new string[10000];
		private string[] XAZMTL = new string[10000];
		private string[] XMETPOS = new string[10000];
		private string[] XTIPLIM = new string[10000];
		private string[] XCNS = new string[10000];
		private string[] XMATR = new string[10000];
		private string[] XDADOSPDF = new string[10000];
		private string[] XLPONTO = new string[5];
		private string[] XLSITUA = new string[6];
		private string[] XLCONFRO = new string[5];
		private string[] XLSITUAX = new string[6];
		private string[] XLCONFROX = new string[5];
		private string[] XLMC = new string[8];
		private string[] XLHE = new string[2];
		private string[] XLCC = new string[6];
		private string[] XLESC = new string[20];
		private string[] XLFOR = new string[10];
		private string[] XLDATUM = new string[4];
		private string[] XLNCDA = new string[6];
		private string[] XLNCDD = new string[5];
		private string[] XLNCDC = new string[13];
		private string[] XLNCDG = new string[13];
		private string[] XLNCDS = new string[5];
		
		private int XFLAGNORMAU = 0;
		private int XFLAGNORMAS = 0;
		
		private Gssoft.Gscad.ApplicationServices.Document doc;
		private Gssoft.Gscad.EditorInput.Editor ed;
		
		[System.Diagnostics.DebuggerNonUserCode()]
		public FormMEMORIALINCRA()
		{
			Load += new EventHandler(FormMEMORIALINCRA_Load);
			Resize += new EventHandler(FormMEMORIALINCRA_Resize);
			Shown += new EventHandler(FormMEMORIALINCRA_Shown);
			FormClosing += new FormClosingEventHandler(FormMEMORIALINCRA_FormClosing);
			doc = Gssoft.Gscad.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument;
			ed = doc.Editor;
			InitializeComponent();
		}
		
		[System.Diagnostics.DebuggerNonUserCode()]
		 protected override void Dispose(bool Disposing) 
		{
			if (Disposing) {
				if (components != null) {
					components.Dispose();
				}
			}
			base.Dispose(Disposing);
		}
	}
}
