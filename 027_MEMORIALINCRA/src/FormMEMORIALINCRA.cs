/*
 * Sets up a Windows form that works on the active ZwCAD drawing. The constructor hooks the form's
 * lifecycle handlers, clears two flags, allocates fixed-size string arrays, binds the active
 * document and its editor, and only then builds the designer controls. Dispose releases the
 * designer components before handing off to the base form.
 */
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Newtonsoft.Json;
using ZwSoft.ZwCAD.ApplicationServices;
using ZwSoft.ZwCAD.Colors;
using ZwSoft.ZwCAD.DatabaseServices;
using ZwSoft.ZwCAD.EditorInput;
using ZwSoft.ZwCAD.Geometry;
using ZwSoft.ZwCAD.GraphicsInterface;
using ZwSoft.ZwCAD.Runtime;
namespace MEMORIALINCRA
{
public partial class FormMEMORIALINCRA : Form
{
[System.Diagnostics.DebuggerNonUserCode]
public FormMEMORIALINCRA()
{
    // Handlers are attached before InitializeComponent, so Resize may already fire while the
    // designer code sets the form size, before the controls exist.
    Load += FormMEMORIALINCRA_Load;
    Resize += FormMEMORIALINCRA_Resize;
    Shown += FormMEMORIALINCRA_Shown;
    FormClosing += FormMEMORIALINCRA_FormClosing;
    FRM = new FORMBD();
    FLAGFECHOU = false;
    PI = 3.14159265358979;
    // Each array in this group holds 100000 entries, indexes 0 through 99999; any higher index
    // throws IndexOutOfRangeException.
    XVERTICE = new string[100000];
    XPONTO = new string[100000];
    XDISTANCIA = new string[100000];
    XAZIMUTE = new string[100000];
    XCOORDX = new string[100000];
    XCOORDY = new string[100000];
    XCOORDZ = new string[100000];
    XSGX = new string[100000];
    XSGY = new string[100000];
    XSGZ = new string[100000];
    XSITUACAO = new string[100000];
    XCONFRONTA = new string[100000];
    XFESCALA = new string[100000];
    XLATITUDE = new string[100000];
    XLONGITUDE = new string[100000];
    XRAIO = new string[100000];
    XCOMP = new string[100000];
    XHANDLE = new string[100000];
    // This group has 10000 entries each, so an index that fits the arrays above can still overflow
    // these.
    XCOORDTLX = new string[10000];
    XCOORDTLY = new string[10000];
    XCOORDTLZ = new string[10000];
    XLATDEC = new string[10000];
    XLONDEC = new string[10000];
    XDISTUTM = new string[10000];
    XDISTTL = new string[10000];
    XAZMUTM = new string[10000];
    XAZMTL = new string[10000];
    XMETPOS = new string[10000];
    XTIPLIM = new string[10000];
    XCNS = new string[10000];
    XMATR = new string[10000];
    XDADOSPDF = new string[10000];
    // Fixed small lengths from 2 to 20 cap how many entries each of these can hold.
    XLPONTO = new string[5];
    XLSITUA = new string[6];
    XLCONFRO = new string[5];
    XLSITUAX = new string[6];
    XLCONFROX = new string[5];
    XLMC = new string[8];
    XLHE = new string[2];
    XLCC = new string[6];
    XLESC = new string[20];
    XLFOR = new string[10];
    XLDATUM = new string[4];
    XLNCDA = new string[6];
    XLNCDD = new string[5];
    XLNCDC = new string[13];
    XLNCDG = new string[13];
    XLNCDS = new string[5];
    XFLAGNORMAU = 0;
    XFLAGNORMAS = 0;
    // An open drawing is required: if MdiActiveDocument is null, reading Editor throws
    // NullReferenceException and the form is never built.
    doc = ZwSoft.ZwCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument;
    ed = doc.Editor;
    InitializeComponent();
}
[System.Diagnostics.DebuggerNonUserCode]
protected override void Dispose(bool Disposing)
{
    // Designer components are released only on an explicit Dispose, not when Disposing is false.
    if (Disposing)
        if (components != null)
            components.Dispose();
    base.Dispose(Disposing);
}
}
}
