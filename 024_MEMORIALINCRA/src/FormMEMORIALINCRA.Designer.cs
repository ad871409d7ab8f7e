namespace MEMORIALINCRA {
    public partial class FormMEMORIALINCRA : System.Windows.Forms.Form
    {
        [global::System.Diagnostics.DebuggerNonUserCode()]
        public FormMEMORIALINCRA()
        {
            base.Load += new global::System.EventHandler(this.FormMEMORIALINCRA_Load);
            base.Resize += new global::System.EventHandler(this.FormMEMORIALINCRA_Resize);
            base.Shown += new global::System.EventHandler(this.FormMEMORIALINCRA_Shown);
            base.FormClosing += new global::System.Windows.Forms.FormClosingEventHandler(this.FormMEMORIALINCRA_FormClosing);
            this.FRM = new FORMBD();
            this.FLAGFECHOU = false;
            this.PI = 3.14159265358979;
            this.XVERTICE = new string[100000];
            this.XPONTO = new string[100000];
            this.XDISTANCIA = new string[100000];
            this.XAZIMUTE = new string[100000];
            this.XCOORDX = new string[100000];
            this.XCOORDY = new string[100000];
            this.XCOORDZ = new string[100000];
            this.XSGX = new string[100000];
            this.XSGY = new string[100000];
            this.XSGZ = new string[100000];
            this.XSITUACAO = new string[100000];
            this.XCONFRONTA = new string[100000];
            this.XFESCALA = new string[100000];
            this.XLATITUDE = new string[100000];
            this.XLONGITUDE = new string[100000];
            this.XRAIO = new string[100000];
            this.XCOMP = new string[100000];
            this.XHANDLE = new string[100000];
            this.XCOORDTLX = new string[10000];
            this.XCOORDTLY = new string[10000];
            this.XCOORDTLZ = new string[10000];
            this.XLATDEC = new string[10000];
            this.XLONDEC = new string[10000];
            this.XDISTUTM = new string[10000];
            this.XDISTTL = new string[10000];
            this.XAZMUTM = new string[10000];
            this.XAZMTL = new string[10000];
            this.XMETPOS = new string[10000];
            this.XTIPLIM = new string[10000];
            this.XCNS = new string[10000];
            this.XMATR = new string[10000];
            this.XDADOSPDF = new string[10000];
            this.XLPONTO = new string[5];
            this.XLSITUA = new string[6];
            this.XLCONFRO = new string[5];
            this.XLSITUAX = new string[6];
            this.XLCONFROX = new string[5];
            this.XLMC = new string[8];
            this.XLHE = new string[2];
            this.XLCC = new string[6];
            this.XLESC = new string[20];
            this.XLFOR = new string[10];
            this.XLDATUM = new string[4];
            this.XLNCDA = new string[6];
            this.XLNCDD = new string[5];
            this.XLNCDC = new string[13];
            this.XLNCDG = new string[13];
            this.XLNCDS = new string[5];
            this.XFLAGNORMAU = 0;
            this.XFLAGNORMAS = 0;
            doc = ZwSoft.ZwCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument;
            ed = doc.Editor;
            this.InitializeComponent();
        }

        [global::System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool Disposing)
        {
            if (Disposing && this.components != null)
            {
                this.components.Dispose();
            }
            base.Dispose(Disposing);
        }
    }
}
