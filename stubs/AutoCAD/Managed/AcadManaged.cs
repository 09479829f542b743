// Stand-in for AutoCAD's managed API (acmgd): the application's system variables, kept and read back, with the SystemVariableChanged event raised on every set, and the interface a plug-in implements to be loaded.
using System;
using Autodesk.AutoCAD.StandIn;

namespace Autodesk.AutoCAD.Runtime
{
    /// <summary>AutoCAD creates the plug-in class that implements this when it loads the assembly, then calls Initialize; Terminate on exit.</summary>
    public interface IExtensionApplication
    {
        void Initialize();
        void Terminate();
    }
}

namespace Autodesk.AutoCAD.ApplicationServices
{
    public delegate void SystemVariableChangedEventHandler(object sender, SystemVariableChangedEventArgs e);

    public class SystemVariableChangedEventArgs : EventArgs
    {
        public SystemVariableChangedEventArgs(string name, bool changed) { Name = name; Changed = changed; }
        public string Name { get; private set; }
        public bool Changed { get; private set; }
    }

    public sealed class Application
    {
        private static readonly SysVars sysVars = new SysVars();
        private Application() { }

        public static event SystemVariableChangedEventHandler SystemVariableChanged;

        public static object GetSystemVariable(string name) { return sysVars.Get(name); }

        public static void SetSystemVariable(string name, object value)
        {
            string upper = sysVars.Set(name, value);
            SystemVariableChanged?.Invoke(null, new SystemVariableChangedEventArgs(upper, true));
        }
    }
}
