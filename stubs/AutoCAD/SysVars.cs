// Stand-in for AutoCAD's system variable table (shared by the COM and managed stand-ins): the variables the suite reads and sets, with AutoCAD's initial values; names are case-insensitive and a value keeps its variable's type.
using System;
using System.Collections.Generic;
using System.Globalization;

namespace Autodesk.AutoCAD.StandIn
{
    internal sealed class SysVars
    {
        private readonly Dictionary<string, object> values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase)
        {
            { "FILEDIA", (short)1 }, { "CMDDIA", (short)1 }, { "MODEMACRO", "" }, { "HYPERLINKBASE", "" },
            { "USERI1", (short)0 }, { "USERI2", (short)0 }, { "USERI3", (short)0 }, { "USERI4", (short)0 }, { "USERI5", (short)0 },
            { "USERR1", 0.0 }, { "USERR2", 0.0 }, { "USERR3", 0.0 }, { "USERR4", 0.0 }, { "USERR5", 0.0 },
            { "USERS1", "" }, { "USERS2", "" }, { "USERS3", "" }, { "USERS4", "" }, { "USERS5", "" },
        };

        public object Get(string name)
        {
            object value;
            if (name == null || !values.TryGetValue(name, out value))
                throw new ArgumentException("Error getting system variable " + name);
            return value;
        }

        /// <summary>Stores the value converted to the variable's type and returns the upper-case name.</summary>
        public string Set(string name, object value)
        {
            object old;
            if (name == null || !values.TryGetValue(name, out old))
                throw new ArgumentException("Error setting system variable " + name);
            values[name] = Convert.ChangeType(value, old.GetType(), CultureInfo.InvariantCulture);
            return name.ToUpperInvariant();
        }
    }
}
