// Stand-in for the desktop shell's URL association (what ShellExecute does on Windows).
// Mono 6.8 on Linux finds xdg-open for Process.Start of a URL with UseShellExecute = True but never
// runs it (the start fails with "Cannot find the specified file"). Install() makes such a start run
// "xdg-open <url>" from PATH instead (stubs/browser/xdg-open records the URL in $BROWSER_LOG).
// Only absolute non-file URLs are taken over; every other start goes on unchanged.
using System;
using System.Diagnostics;
using System.Reflection;
using HarmonyLib;

namespace ShellStandIn
{
    public static class ShellOpen
    {
        private static readonly object Gate = new object();
        private static bool _installed;

        public static void Install()
        {
            lock (Gate)
            {
                if (_installed) return;
                var target = typeof(Process).GetMethod("StartWithShellExecuteEx", BindingFlags.Instance | BindingFlags.NonPublic);
                if (target == null) return; // not Mono: the real shell does it
                new Harmony("stubs.browser.shellopen").Patch(target,
                    prefix: new HarmonyMethod(typeof(ShellOpen).GetMethod("Prefix", BindingFlags.Static | BindingFlags.NonPublic)));
                _installed = true;
            }
        }

        private static bool Prefix(Process __instance, ProcessStartInfo startInfo, ref bool __result)
        {
            Uri uri;
            if (!Uri.TryCreate(startInfo.FileName, UriKind.Absolute, out uri) || uri.IsFile || uri.IsUnc) return true;
            var open = new ProcessStartInfo("xdg-open", "\"" + startInfo.FileName + "\"") { UseShellExecute = false };
            var start = typeof(Process).GetMethod("StartWithCreateProcess", BindingFlags.Instance | BindingFlags.NonPublic);
            try { __result = (bool)start.Invoke(__instance, new object[] { open }); }
            catch (TargetInvocationException ex) { throw ex.InnerException; }
            return false;
        }
    }
}
