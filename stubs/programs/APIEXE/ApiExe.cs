// Stand-in for the programs that SELMENO starts and that are not in this repo: the elevated helpers
// GRHKEYLM.EXE (command APIGRHKEYLM), APIEXE.EXE <par> (SELMENOEXE when the server is not reachable),
// APIEXEINS000.EXE, APIEXEDTH.EXE, APIEXEINS.EXE (VALNEROEXEINS000/DTH/INS), and what SELMENOEXE runs
// next: the firewall console WF.MSC and "netsh advfirewall firewall show rule ..." (through cmd).
// netsh: this machine has no Windows firewall rules, so it prints netsh's pt-BR "no rule" line.
// Not those programs: each appends its arguments (tab separated) to "<program name>.log" next to its
// own .exe. The APIEXEINS000/DTH/INS ones also answer through the registry as their callers read it:
// they take the values the caller left in HKCU\Software\Valnero\<program name> and write back, for
// the same record, XRETCOD = 2 (the licence server holds no such installation: refused) with each
// given value echoed as X<name> and the server-side fields the server did not grant left empty.
using System;
using System.IO;
using System.Reflection;
using Microsoft.Win32;

namespace StandIn
{
    public static class ApiExe
    {
        public static int Main(string[] args)
        {
            string exe = Assembly.GetEntryAssembly().Location;
            string name = Path.GetFileNameWithoutExtension(exe).ToUpperInvariant();
            File.AppendAllText(Path.Combine(Path.GetDirectoryName(exe), name + ".log"), string.Join("\t", args) + Environment.NewLine);
            if (name == "NETSH") Console.WriteLine("Nenhuma regra corresponde aos critérios especificados.");
            string[] given, granted;
            switch (name)
            {
                case "APIEXEINS000": given = new[] { "IDVE", "UNAME", "CNAME" }; granted = new[] { "XVNDATA", "XVUDATA", "XVTOTD" }; break;
                case "APIEXEDTH": given = new[] { "NSERIE0", "UNAME", "CNAME" }; granted = new string[0]; break;
                case "APIEXEINS": given = new[] { "NSERIE0", "UNAME", "CNAME", "TIPO" }; granted = new[] { "XTOTINS" }; break;
                default: return 0;
            }
            using (RegistryKey key = Registry.CurrentUser.CreateSubKey("Software\\Valnero\\" + name))
            {
                key.SetValue("XRETCOD", 2);
                foreach (string value in given) key.SetValue("X" + value, Convert.ToString(key.GetValue(value, "")));
                foreach (string value in granted) key.SetValue(value, "");
            }
            return 0;
        }
    }
}
