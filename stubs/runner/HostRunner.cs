// Stand-in for the CAD host's loader. It does the host's part and no more:
//   HostRunner.exe <plugin.dll> <COMMAND | LISPFUNCTION> [arg ...] [--then <COMMAND | LISPFUNCTION> [arg ...]] ...
//                  [--sysvar NAME=VALUE ...] [--web] [--autoclose SECONDS] [--reg KEY NAME=VALUE ...]
// loads the plug-in, calls Initialize of its IExtensionApplication classes once, runs the named
// CommandMethod or LispFunction (arguments passed as Lisp values in a ResultBuffer), shows modal
// dialogs as real windows, and prints the returned value; editor messages go to standard output.
// Each --then runs one more call in the same session, as the host runs calls one after another.
// --reg leaves text values in HKCU\KEY before the calls, as the CAD side's Lisp does (the NAME=VALUE
// pairs run up to the next --option); give it after the calls' arguments.
// Lisp arguments: a whole number is Int16 (Int32 if larger), a decimal number is Double, nil and T
// are atoms, "(x y z)" is a Point3d, anything else is Text; prefix "s:" forces Text.
// A lone "(" or ")" is ListBegin or ListEnd (nested lists as the hosts pass them).
// URLs started with UseShellExecute go to xdg-open (stubs/browser/ShellOpen.cs).
// CreateObject(progId) finds the COM class stand-ins of stubs/office (ProgIds.Install).
// --web starts the local web stand-in (stubs/web) and points http(s) requests at it.
// --autoclose closes the open windows after SECONDS (for unattended runs).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;

namespace HostRunner
{
    public static class Program
    {
        [STAThread]
        public static int Main(string[] args)
        {
            var positional = new List<string>();
            var sysvars = new List<string>();
            int autoclose = 0;
            for (int i = 0; i < args.Length; i++)
            {
                if (args[i] == "--sysvar" && i + 1 < args.Length) sysvars.Add(args[++i]);
                else if (args[i] == "--reg" && i + 1 < args.Length)
                {
                    string key = args[++i];
                    using (var reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(key))
                    {
                        for (; i + 1 < args.Length && !args[i + 1].StartsWith("--"); i++)
                        {
                            int eq = args[i + 1].IndexOf('=');
                            reg.SetValue(args[i + 1].Substring(0, eq), args[i + 1].Substring(eq + 1));
                        }
                        reg.Flush();
                    }
                }
                else if (args[i] == "--web") Console.WriteLine("web stand-in: " + StartWeb());
                else if (args[i] == "--autoclose" && i + 1 < args.Length) autoclose = int.Parse(args[++i]);
                else positional.Add(args[i]);
            }
            if (positional.Count < 2)
            {
                Console.WriteLine("usage: HostRunner.exe <plugin.dll> <COMMAND|LISPFUNCTION> [arg ...] [--then <COMMAND|LISPFUNCTION> [arg ...]] ... [--sysvar NAME=VALUE ...] [--web] [--autoclose SECONDS] [--reg KEY NAME=VALUE ...]");
                return 2;
            }
            if (autoclose > 0) StartAutoClose(autoclose);
            var call = new List<string>();
            foreach (string arg in positional.Skip(1).Concat(new[] { "--then" }))
            {
                if (arg != "--then") { call.Add(arg); continue; }
                try
                {
                    object result = Run(Path.GetFullPath(positional[0]), call[0], call.Skip(1).ToArray(), sysvars);
                    Console.WriteLine();
                    Console.WriteLine("RESULT: " + Format(result));
                }
                catch (Exception ex)
                {
                    Console.WriteLine();
                    Console.WriteLine("ERROR: " + (ex is TargetInvocationException && ex.InnerException != null ? ex.InnerException : ex));
                    return End(1);
                }
                call.Clear();
            }
            return End(0);
        }

        [DllImport("libc", EntryPoint = "_exit")]
        private static extern void ExitNow(int code);

        // The result is printed: end the process with this code. Under Mono, finalizers that run at
        // shutdown (windows, images) could still crash it and turn a good run into exit code 255.
        private static int End(int code)
        {
            Console.Out.Flush();
            if (Environment.OSVersion.Platform == PlatformID.Unix) ExitNow(code);
            return code;
        }

        private static string StartWeb()
        {
            string url = WebStandIn.Server.Start();
            WebStandIn.Redirect.Install(url);
            return url;
        }

        private static void StartAutoClose(int seconds)
        {
            var thread = new Thread(() =>
            {
                while (true)
                {
                    Thread.Sleep(seconds * 1000);
                    foreach (var form in Application.OpenForms.Cast<Form>().ToList())
                        try { form.BeginInvoke((MethodInvoker)form.Close); } catch (Exception) { }
                }
            }) { IsBackground = true };
            thread.Start();
        }

        // The plug-ins loaded in this session and their class instances (the host initializes each once).
        private static readonly Dictionary<string, Dictionary<Type, object>> Loaded = new Dictionary<string, Dictionary<Type, object>>();

        public static object Run(string pluginPath, string name, string[] lispArgs, IEnumerable<string> sysvars)
        {
            ShellStandIn.ShellOpen.Install();
            OfficeStandIn.ProgIds.Install();
            string dir = Path.GetDirectoryName(pluginPath);
            Dictionary<Type, object> instances;
            bool first = !Loaded.TryGetValue(pluginPath, out instances);
            if (first)
            {
                Loaded[pluginPath] = instances = new Dictionary<Type, object>();
                AppDomain.CurrentDomain.AssemblyResolve += (s, e) =>
                {
                    string file = Path.Combine(dir, new AssemblyName(e.Name).Name + ".dll");
                    return File.Exists(file) ? Assembly.LoadFrom(file) : null;
                };
            }
            Assembly plugin = Assembly.LoadFrom(pluginPath);
            Type[] types;
            try { types = plugin.GetTypes(); }
            catch (ReflectionTypeLoadException ex) { types = ex.Types.Where(t => t != null).ToArray(); }

            var hosts = plugin.GetReferencedAssemblies().Select(SafeLoad).Where(a => a != null && FindType(a, "ResultBuffer") != null).ToList();
            foreach (string sysvar in sysvars)
            {
                int eq = sysvar.IndexOf('=');
                foreach (var host in hosts) SetSystemVariable(host, sysvar.Substring(0, eq), sysvar.Substring(eq + 1));
            }

            if (first)
                foreach (var type in types.Where(t => !t.IsAbstract && t.GetInterfaces().Any(i => i.Name == "IExtensionApplication")))
                {
                    object app = Activator.CreateInstance(type, true);
                    instances[type] = app;
                    type.GetInterfaces().First(i => i.Name == "IExtensionApplication").GetMethod("Initialize").Invoke(app, null);
                }

            foreach (var type in types)
                foreach (var method in type.GetMethods(BindingFlags.Instance | BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic))
                    foreach (var attr in method.GetCustomAttributes(false))
                    {
                        string kind = attr.GetType().Name;
                        if (kind != "CommandMethodAttribute" && kind != "LispFunctionAttribute") continue;
                        string global = (string)attr.GetType().GetProperty("GlobalName").GetValue(attr, null);
                        if (!string.Equals(global, name, StringComparison.OrdinalIgnoreCase)) continue;
                        object target = null;
                        if (!method.IsStatic && !instances.TryGetValue(type, out target))
                            target = instances[type] = Activator.CreateInstance(type, true);
                        object[] callArgs = new object[method.GetParameters().Length];
                        if (callArgs.Length > 0) callArgs[0] = lispArgs.Length == 0 ? null : MakeResultBuffer(attr.GetType().Assembly, lispArgs);
                        return method.Invoke(target, callArgs);
                    }
            throw new ArgumentException("no CommandMethod or LispFunction named " + name + " in " + pluginPath);
        }

        private static Assembly SafeLoad(AssemblyName name)
        {
            try { return Assembly.Load(name); } catch (Exception) { return null; }
        }

        private static Type FindType(Assembly host, string name)
        {
            return host.GetTypes().FirstOrDefault(t => t.Name == name && t.IsPublic);
        }

        private static void SetSystemVariable(Assembly host, string name, string text)
        {
            Type app = host.GetTypes().First(t => t.Name == "Application" && t.Namespace.EndsWith("ApplicationServices"));
            object value = text;
            string upper = name.ToUpperInvariant();
            if (upper.StartsWith("USERI")) value = short.Parse(text, CultureInfo.InvariantCulture);
            else if (upper.StartsWith("USERR")) value = double.Parse(text, CultureInfo.InvariantCulture);
            app.GetMethod("SetSystemVariable").Invoke(null, new object[] { name, value });
        }

        private static object MakeResultBuffer(Assembly host, string[] lispArgs)
        {
            Type tvType = FindType(host, "TypedValue");
            Type point3d = FindType(host, "Point3d");
            object buffer = Activator.CreateInstance(FindType(host, "ResultBuffer"));
            MethodInfo add = buffer.GetType().GetMethod("Add", new[] { tvType });
            foreach (string arg in lispArgs)
            {
                int code; object value;
                short s; int n; double d;
                var inv = CultureInfo.InvariantCulture;
                if (arg.StartsWith("s:")) { code = 5005; value = arg.Substring(2); }
                else if (arg.Equals("nil", StringComparison.OrdinalIgnoreCase)) { code = 5019; value = null; }
                else if (arg == "T") { code = 5021; value = null; }
                else if (arg == "(") { code = 5016; value = null; }
                else if (arg == ")") { code = 5017; value = null; }
                else if (short.TryParse(arg, NumberStyles.Integer, inv, out s)) { code = 5003; value = s; }
                else if (int.TryParse(arg, NumberStyles.Integer, inv, out n)) { code = 5010; value = n; }
                else if (double.TryParse(arg, NumberStyles.Float, inv, out d)) { code = 5001; value = d; }
                else if (arg.StartsWith("(") && arg.EndsWith(")"))
                {
                    var xyz = arg.Trim('(', ')').Split(new[] { ' ', ',' }, StringSplitOptions.RemoveEmptyEntries)
                        .Select(p => double.Parse(p, inv)).Concat(new[] { 0.0, 0.0, 0.0 }).Take(3).ToArray();
                    code = 5009; value = Activator.CreateInstance(point3d, xyz[0], xyz[1], xyz[2]);
                }
                else { code = 5005; value = arg; }
                add.Invoke(buffer, new[] { Activator.CreateInstance(tvType, code, value) });
            }
            return buffer;
        }

        public static string Format(object result)
        {
            if (result == null) return "nil";
            if (result is IEnumerable && !(result is string))
                return "(" + string.Join(" ", ((IEnumerable)result).Cast<object>().Select(Format)) + ")";
            return Convert.ToString(result, CultureInfo.InvariantCulture);
        }
    }
}
