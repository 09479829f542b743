// Interop declarations the type library import left out (coclass interfaces, event interface, enums); no part calls them.
using System.Runtime.InteropServices;

namespace AbaleZipLibrary
{
    [ComImport, Guid("FC80F76C-03C6-48C1-96B1-45C6E87B1794"), CoClass(typeof(AbaleZipClass))]
    public interface AbaleZip : IAbaleZip, _IAbaleZipEvents_Event { }

    [ComImport, Guid("8756EB8D-233E-45A9-8432-89EF9AD24522"), CoClass(typeof(AbaleCompressionClass))]
    public interface AbaleCompression : IAbaleCompression { }

    [ComImport, Guid("DE8D428A-DBFA-4F4E-949E-E3B4480F69F6"), CoClass(typeof(AbaleZipItemsClass))]
    public interface AbaleZipItems : IAbaleZipItems { }

    [ComVisible(false)]
    public interface _IAbaleZipEvents_Event { }

    public enum abeError { }
    public enum abeCompressionError { }
    public enum abeValueType { }
    public enum abeContentsFormat { }
}
