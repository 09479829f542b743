// Stand-in for AutoCAD's acad.exe: opens the drawings named on its command line, loads the .NET plug-ins
// registered for start-up under its current release and profile (HKCU\Software\Autodesk\AutoCAD\CurVer ->
// <release>\CurVer -> Applications\*, LOADCTRLS bit 2, LOADER, MANAGED), calls their Initialize, and runs the
// commands posted to it (acedPostCommand) or typed on its standard input. Of AutoLISP it evaluates load, setvar,
// getvar, command (QUIT ends the session), princ/prompt and progn; the job engine's own LISP is not rebuilt.
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Text;
using Microsoft.Win32;
using Autodesk.AutoCAD.ApplicationServices;
using Autodesk.AutoCAD.Runtime;

namespace AcadStandIn
{
    internal static class Program
    {
        [DllImport("__Internal")] private static extern IntPtr realpath(string path, IntPtr resolved);
        [DllImport("__Internal")] private static extern void mono_dllmap_insert(IntPtr image, string dll, string func, string tdll, string tfunc);

        /// <summary>Started by a Windows path (C:\...\acad.exe), Mono looks for acad's assemblies and libacad.so in the wrong
        /// folder, so they are taken from the real folder of this file.</summary>
        [STAThread]
        private static int Main(string[] args)
        {
            string exe = typeof(Program).Assembly.Location;
            IntPtr real = realpath(exe, IntPtr.Zero);
            string dir = Path.GetDirectoryName(real == IntPtr.Zero ? exe : Marshal.PtrToStringAnsi(real));
            AppDomain.CurrentDomain.AssemblyResolve += (s, e) =>
            {
                string f = Path.Combine(dir, new AssemblyName(e.Name).Name + ".dll");
                return File.Exists(f) ? Assembly.LoadFrom(f) : null;
            };
            // Plug-ins reach acad.exe's acedPostCommand (a decorated Windows export) through libacad.so; mapped
            // before any caller is compiled.
            string lib = Path.Combine(dir, "libacad.so");
            mono_dllmap_insert(IntPtr.Zero, "acad.exe", "?acedPostCommand@@YAHPB_W@Z", lib, "acedPostCommand");
            mono_dllmap_insert(IntPtr.Zero, "acad.exe", "acadSetPostCommand", lib, "acadSetPostCommand");
            return Start(args);
        }

        // Host (and with it acmgd) is loaded only when this is compiled, after the resolver is in place.
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static int Start(string[] args) { return Host.Run(args); }
    }

    internal static class Host
    {
        private delegate int PostFn(string expr);
        [DllImport("acad.exe")] private static extern void acadSetPostCommand(PostFn f);

        private static readonly BlockingCollection<string> commands = new BlockingCollection<string>();
        private static readonly PostFn post = expr => { commands.Add(expr); return 1; };
        private static readonly List<IExtensionApplication> plugins = new List<IExtensionApplication>();
        private static bool quit;

        public static int Run(string[] args)
        {
            acadSetPostCommand(post);

            foreach (string a in args)
            {
                if (a.StartsWith("/")) continue;
                Console.WriteLine(File.Exists(a) ? "Opened " + a : "Cannot find the specified drawing file " + a);
            }
            foreach (string loader in StartupPlugins()) LoadPlugin(loader);

            var input = new System.Threading.Thread(() =>
            {
                string line;
                while ((line = Console.In.ReadLine()) != null) commands.Add(line);
            }) { IsBackground = true };
            input.Start();

            while (!quit)
            {
                string cmd = commands.Take();
                Console.WriteLine("Command: " + cmd.Trim());
                try { Lisp.Run(cmd, () => quit = true); }
                catch (System.Exception ex) { Console.WriteLine("; error: " + ex.Message); }
            }
            foreach (var p in plugins) p.Terminate();
            return 0;
        }

        private static IEnumerable<string> StartupPlugins()
        {
            const string root = @"Software\Autodesk\AutoCAD";
            string release = Registry.CurrentUser.OpenSubKey(root)?.GetValue("CurVer") as string;
            string profile = release == null ? null : Registry.CurrentUser.OpenSubKey(root + "\\" + release)?.GetValue("CurVer") as string;
            RegistryKey apps = profile == null ? null : Registry.CurrentUser.OpenSubKey(root + "\\" + release + "\\" + profile + "\\Applications");
            if (apps == null) yield break;
            foreach (string name in apps.GetSubKeyNames())
            {
                RegistryKey app = apps.OpenSubKey(name);
                if ((Convert.ToInt32(app.GetValue("LOADCTRLS", 0)) & 2) != 0 && Convert.ToInt32(app.GetValue("MANAGED", 0)) == 1)
                    yield return (string)app.GetValue("LOADER");
            }
        }

        private static void LoadPlugin(string path)
        {
            try
            {
                Assembly asm = Assembly.LoadFrom(path);
                foreach (Type t in asm.GetTypes())
                {
                    if (!t.IsClass || t.IsAbstract || !typeof(IExtensionApplication).IsAssignableFrom(t)) continue;
                    var plugin = (IExtensionApplication)Activator.CreateInstance(t);
                    plugins.Add(plugin);
                    plugin.Initialize();
                }
                Console.WriteLine("Loaded " + path);
            }
            catch (System.Exception ex)
            {
                Console.WriteLine("Cannot load assembly " + path + ": " + (ex.InnerException ?? ex).Message);
            }
        }
    }

    /// <summary>Reads and evaluates the AutoLISP forms the suite sends.</summary>
    internal static class Lisp
    {
        private sealed class Symbol { public string Name; public override string ToString() { return Name; } }

        public static object Run(string text, Action onQuit)
        {
            object result = null;
            int pos = 0;
            object form;
            while ((form = Read(text, ref pos)) != null) result = Eval(form, onQuit);
            return result;
        }

        private static object Eval(object form, Action onQuit)
        {
            // Any symbol other than T evaluates to nil in this stub, unlike AutoLISP, where a
            // symbol evaluates to the value bound to it.
            if (form is Symbol s) return string.Equals(s.Name, "T", StringComparison.OrdinalIgnoreCase) ? (object)true : null;
            var list = form as List<object>;
            if (list == null) return form;
            if (list.Count == 0) return null;
            string fn = (list[0] as Symbol)?.Name.ToUpperInvariant();
            var a = new List<object>();
            for (int i = 1; i < list.Count; i++) a.Add(Eval(list[i], onQuit));
            switch (fn)
            {
                // LOAD here opens only the name as given (after Resolve), unlike AutoLISP, which
                // also searches the support file search path for a name that is not a full path.
                case "LOAD": return Run(File.ReadAllText(Resolve((string)a[0])), onQuit);
                case "SETVAR": Application.SetSystemVariable((string)a[0], a[1]); return a[1];
                case "GETVAR": return Application.GetSystemVariable((string)a[0]);
                // These four functions all write their argument followed by a line break, and an
                // empty line when called with no argument, unlike AutoLISP, where princ adds no
                // line break, prin1 and print write strings in quotes, and (princ) with no
                // argument prints nothing.
                case "PRINC": case "PROMPT": case "PRIN1": case "PRINT": Console.WriteLine(a.Count > 0 ? a[0] : ""); return a.Count > 0 ? a[0] : null;
                case "PROGN": return a.Count > 0 ? a[a.Count - 1] : null;
                case "COMMAND":
                    string name = a.Count > 0 ? Convert.ToString(a[0], CultureInfo.InvariantCulture).TrimStart('_', '.').ToUpperInvariant() : "";
                    // Every command other than QUIT only prints that it is unknown in this stub,
                    // whereas AutoCAD runs its built-in commands.
                    if (name == "QUIT") onQuit();
                    else Console.WriteLine("Unknown command \"" + name + "\".");
                    return null;
                default: throw new InvalidOperationException("no function definition: " + fn);
            }
        }

        /// <summary>LOAD adds .lsp when the name has no extension; a path rooted without a drive is on drive C:.</summary>
        private static string Resolve(string name)
        {
            string path = name.StartsWith("\\") && !name.StartsWith("\\\\") ? "C:" + name : name;
            if (Path.GetExtension(path) == "") path += ".lsp";
            if (!File.Exists(path)) throw new FileNotFoundException("LOAD failed: \"" + name + "\"");
            return path;
        }

        private static object Read(string t, ref int p)
        {
            while (p < t.Length)
            {
                if (char.IsWhiteSpace(t[p])) p++;
                else if (t[p] == ';') while (p < t.Length && t[p] != '\n') p++;
                else break;
            }
            if (p >= t.Length) return null;
            char c = t[p];
            if (c == '(')
            {
                p++;
                var list = new List<object>();
                object item;
                while ((item = Read(t, ref p)) != null) list.Add(item);
                return list;
            }
            if (c == ')') { p++; return null; }
            if (c == '"')
            {
                var sb = new StringBuilder();
                for (p++; p < t.Length && t[p] != '"'; p++)
                {
                    if (t[p] == '\\' && p + 1 < t.Length)
                    {
                        char e = t[++p];
                        sb.Append(e == 'n' ? '\n' : e == 't' ? '\t' : e);
                    }
                    else sb.Append(t[p]);
                }
                p++;
                return sb.ToString();
            }
            int start = p;
            while (p < t.Length && !char.IsWhiteSpace(t[p]) && t[p] != '(' && t[p] != ')') p++;
            string tok = t.Substring(start, p - start);
            int n; double d;
            if (int.TryParse(tok, NumberStyles.Integer, CultureInfo.InvariantCulture, out n)) return n;
            if (double.TryParse(tok, NumberStyles.Float, CultureInfo.InvariantCulture, out d)) return d;
            return new Symbol { Name = tok };
        }
    }
}
