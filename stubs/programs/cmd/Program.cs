// Stand-in for the Windows command interpreter cmd.exe, for callers that run a batch script as
// `cmd.exe /c "<script.BAT>" arg ...` (the GDAL*.BAT conversions of ELTANEX). Not cmd: it takes
// what follows /c as the script and its arguments, hands a .BAT/.CMD script to /bin/sh (the
// stand-in scripts in stubs/gdal are shell scripts), starts anything else directly, waits for it
// in the current working directory and returns its exit code.
using System;
using System.Diagnostics;
using System.Linq;

namespace StandIn
{
    public static class Program
    {
        public static int Main(string[] args)
        {
            int c = Array.FindIndex(args, a => a.Equals("/c", StringComparison.OrdinalIgnoreCase) || a.Equals("/k", StringComparison.OrdinalIgnoreCase));
            if (c < 0 || c + 1 >= args.Length) return 0;
            string target = args[c + 1].Trim('"');
            string rest = string.Join(" ", args.Skip(c + 2).Select(a => a.Contains(" ") ? "\"" + a + "\"" : a));
            var info = new ProcessStartInfo { UseShellExecute = false };
            string ext = System.IO.Path.GetExtension(target).ToUpperInvariant();
            if (ext == ".BAT" || ext == ".CMD")
            {
                info.FileName = "/bin/sh";
                info.Arguments = "\"" + target.Replace('\\', '/') + "\" " + rest;
            }
            else
            {
                info.FileName = target;
                info.Arguments = rest;
            }
            using (var process = Process.Start(info))
            {
                process.WaitForExit();
                return process.ExitCode;
            }
        }
    }
}
