// Stand-in for the outside template programs MEMORIAL-MODELO.exe, 5MEMORIAL-MODELO-DOC.EXE and
// 5MEMORIAL-MODELO-DOCXRTF.exe that the MEMORIALLOTES, MEMORIALLOTEURB and MEMORIALINCRA Lisp
// functions start (the real ones open/fill/convert Word templates and are not in this repo),
// and for MODULOS\ONR-CONSULTA.exe that ELTANEX's FCCONSULTAONR starts with "x, y" and a query
// type (the real one queries the property registry; not in this repo either).
// Also for INCRA\CONSULTAINCRA.EXE, SIGEF\CONSULTASIGEF.EXE (the real ones query INCRA/SIGEF and
// write the parcel's .csv files) and HEADERWRITER.EXE, which MEMORIALINCRA starts.
// Each stand-in does no document work: it appends one line to "<program name>.log" next to its own
// .exe, holding its arguments separated by tabs, and exits with code 0, so a caller can start it,
// wait on it, and a test can read which arguments it got.
using System;
using System.IO;
using System.Reflection;

namespace StandIn
{
    public static class Program
    {
        public static int Main(string[] args)
        {
            string exe = Assembly.GetEntryAssembly().Location;
            // A Windows drive path (D:\DIR\X.EXE) that Mono found as /DIR/X.EXE keeps "D:" here.
            int drive = exe.Replace('\\', '/').IndexOf(":/");
            if (drive > 0) exe = exe.Substring(drive + 1).Replace('\\', '/');
            string log = Path.Combine(Path.GetDirectoryName(exe), Path.GetFileNameWithoutExtension(exe) + ".log");
            File.AppendAllText(log, string.Join("\t", args) + Environment.NewLine);
            return 0;
        }
    }
}
