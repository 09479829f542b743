// Stand-in for AutoCAD's COM automation API (Autodesk.AutoCAD.Interop): an in-process AutoCAD application whose documents open, save and close, whose system variables are kept and read back, whose sent commands are recorded, and which raises the application events for what it does. No drawing geometry is read.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Interop.Common;
using Autodesk.AutoCAD.StandIn;

namespace Autodesk.AutoCAD.Interop
{
    public delegate void AcadEventHandler();
    public delegate void AcadNameEventHandler(string Name);
    public delegate void AcadCancelEventHandler(ref bool Cancel);
    public delegate void AcadFileDropEventHandler(string FileName, ref bool Cancel);
    public delegate void AcadOpenEventHandler(ref string FileName);
    public delegate void AcadSysVarChangedEventHandler(string SysvarName, object newVal);
    public delegate void AcadWindowMovedOrResizedEventHandler(int HWNDFrame, bool bMoved);

    public interface IAcadApplication { AcadDocument ActiveDocument { get; } }
    public interface IAcadDocument { object Import(string FileName, object InsertionPoint, double ScaleFactor); }

    /// <summary>The version-independent ProgID "AutoCAD.Application" (CreateObject, New).</summary>
    [ProgId("AutoCAD.Application")]
    public class AcadApplication : IAcadApplication
    {
        internal readonly SysVars SysVars = new SysVars();
        private readonly AcadDocuments documents;
        private readonly AcadPreferences preferences = new AcadPreferences();
        private bool visible;
        private AcWindowState windowState = AcWindowState.acNorm;
        private int width = 1024, height = 768, top, left;

        public AcadApplication()
        {
            documents = new AcadDocuments(this);
            documents.Add();  // AutoCAD starts with one new drawing.
        }

        public event AcadEventHandler AppActivate, AppDeactivate, BeginModal, EndModal, EndLisp, LispCancelled, NewDrawing;
        public event AcadNameEventHandler ARXLoaded, ARXUnloaded, BeginCommand, EndCommand, BeginLisp, BeginPlot, EndPlot, BeginSave, EndSave, EndOpen;
        public event AcadFileDropEventHandler BeginFileDrop;
        public event AcadOpenEventHandler BeginOpen;
        public event AcadCancelEventHandler BeginQuit;
        public event AcadSysVarChangedEventHandler SysVarChanged;
        public event AcadWindowMovedOrResizedEventHandler WindowMovedOrResized;

        public AcadDocuments Documents { get { return documents; } }
        public AcadDocument ActiveDocument
        {
            get
            {
                if (documents.Active == null) throw new COMException("No active document.");
                return documents.Active;
            }
        }
        public AcadPreferences Preferences { get { return preferences; } }

        public bool Visible
        {
            get { return visible; }
            set
            {
                if (visible == value) return;
                visible = value;
                if (value) AppActivate?.Invoke(); else AppDeactivate?.Invoke();
            }
        }
        public AcWindowState WindowState { get { return windowState; } set { windowState = value; Moved(false); } }
        public int Width { get { return width; } set { width = value; Moved(false); } }
        public int Height { get { return height; } set { height = value; Moved(false); } }
        public int WindowTop { get { return top; } set { top = value; Moved(true); } }
        public int WindowLeft { get { return left; } set { left = value; Moved(true); } }
        /// <summary>
        /// The frame handle is always passed as 0; AutoCAD passes its main window's handle.
        /// </summary>
        private void Moved(bool moved) { WindowMovedOrResized?.Invoke(0, moved); }

        /// <summary>Nothing runs in the background here, so the application is always idle when asked.</summary>
        public AcadState GetAcadState() { return new AcadState(true); }

        public object GetInterfaceObject(string ProgID)
        {
            // Only ObjectDBX document ProgIDs give an object. AutoCAD loads any registered ProgID
            // it is asked for.
            if (ProgID != null && ProgID.StartsWith("ObjectDBX.AxDbDocument", StringComparison.OrdinalIgnoreCase))
                return new AxDbDocument();
            throw new COMException("Problem in loading application " + ProgID);
        }

        /// <summary>
        /// This only checks that a document is active; nothing is zoomed, whereas AutoCAD zooms the
        /// active viewport to the drawing's extents.
        /// </summary>
        public void ZoomExtents() { var unused = ActiveDocument; }

        public void Quit()
        {
            bool cancel = false;
            BeginQuit?.Invoke(ref cancel);
            if (cancel) return;
            while (documents.Count > 0) documents.Item(0).Close(false);
        }

        internal void OnBeginOpen(ref string name) { BeginOpen?.Invoke(ref name); }
        internal void OnEndOpen(string name) { EndOpen?.Invoke(name); }
        internal void OnNewDrawing() { NewDrawing?.Invoke(); }
        internal void OnBeginSave(string name) { BeginSave?.Invoke(name); }
        internal void OnEndSave(string name) { EndSave?.Invoke(name); }
        internal void OnSysVarChanged(string name, object value) { SysVarChanged?.Invoke(name, value); }

        /// <summary>A LISP expression raises BeginLisp/EndLisp, anything else BeginCommand/EndCommand with the command name.</summary>
        internal void OnCommand(string text)
        {
            string t = (text ?? "").Trim();
            if (t.StartsWith("("))
            {
                BeginLisp?.Invoke(t.Split('\n')[0]);
                EndLisp?.Invoke();
            }
            else
            {
                string name = t.Split(' ', '\n', '\r')[0].TrimStart('_', '.').ToUpperInvariant();
                BeginCommand?.Invoke(name);
                EndCommand?.Invoke(name);
            }
        }
    }

    /// <summary>The versioned ProgID that the 2011 wrapper creates.</summary>
    [ProgId("AutoCAD.Application.18.1")]
    public class AcadApplicationClass : AcadApplication { }

    public class AcadState
    {
        internal AcadState(bool quiescent) { IsQuiescent = quiescent; }
        public bool IsQuiescent { get; private set; }
    }

    public class AcadPreferences
    {
        private readonly AcadPreferencesSystem system = new AcadPreferencesSystem();
        private readonly AcadPreferencesOutput output = new AcadPreferencesOutput();
        public AcadPreferencesSystem System { get { return system; } }
        public AcadPreferencesOutput Output { get { return output; } }
    }
    public class AcadPreferencesSystem { public bool SingleDocumentMode { get; set; } }
    public class AcadPreferencesOutput { public string DefaultOutputDevice { get; set; } = "None"; }

    public class AcadDocuments : IEnumerable
    {
        private readonly AcadApplication app;
        private readonly List<AcadDocument> docs = new List<AcadDocument>();
        private int drawingNumber;
        internal AcadDocument Active;

        internal AcadDocuments(AcadApplication app) { this.app = app; }

        public int Count { get { return docs.Count; } }
        public AcadDocument Item(object Index)
        {
            if (Index is string) return docs.Find(d => string.Equals(d.Name, (string)Index, StringComparison.OrdinalIgnoreCase)) ?? throw new COMException("Invalid index " + Index);
            int i = Convert.ToInt32(Index);
            if (i < 0 || i >= docs.Count) throw new COMException("Invalid index " + i);
            return docs[i];
        }
        public IEnumerator GetEnumerator() { return docs.ToArray().GetEnumerator(); }

        /// <summary>
        /// TemplateName is ignored and the new drawing holds no content, where AutoCAD starts it
        /// from the named template.
        /// </summary>
        public AcadDocument Add(object TemplateName = null)
        {
            app.OnNewDrawing();
            drawingNumber++;
            return Activate(new AcadDocument(app, this, "Drawing" + drawingNumber + ".dwg", "", new byte[0], false));
        }

        public AcadDocument Open(string Name, object ReadOnly = null, object Password = null)
        {
            app.OnBeginOpen(ref Name);
            if (!File.Exists(Name)) throw new COMException("Error opening drawing " + Name);
            var doc = Activate(new AcadDocument(app, this, Path.GetFileName(Name), Path.GetFullPath(Name), File.ReadAllBytes(Name), ReadOnly != null && Convert.ToBoolean(ReadOnly)));
            app.OnEndOpen(doc.FullName);
            return doc;
        }

        private AcadDocument Activate(AcadDocument doc)
        {
            if (app.Preferences.System.SingleDocumentMode)
                while (docs.Count > 0) docs[0].Close(false);
            docs.Add(doc);
            Active = doc;
            return doc;
        }

        internal void Remove(AcadDocument doc)
        {
            docs.Remove(doc);
            if (Active == doc) Active = docs.Count > 0 ? docs[docs.Count - 1] : null;
        }
    }

    public class AcadDocument : IAcadDocument
    {
        private readonly AcadApplication app;
        private readonly AcadDocuments owner;
        private byte[] content;
        private readonly List<string> commands = new List<string>();

        internal AcadDocument(AcadApplication app, AcadDocuments owner, string name, string fullName, byte[] content, bool readOnly)
        {
            this.app = app; this.owner = owner; Name = name; FullName = fullName; this.content = content; ReadOnly = readOnly;
        }

        public event AcadEventHandler BeginClose;

        public string Name { get; private set; }
        public string FullName { get; private set; }
        public bool ReadOnly { get; private set; }
        public AcWindowState WindowState { get; set; } = AcWindowState.acMax;
        /// <summary>The commands sent to this document, in order.</summary>
        public IList<string> SentCommands { get { return commands.AsReadOnly(); } }

        public void SendCommand(string Command)
        {
            commands.Add(Command);
            app.OnCommand(Command);
        }

        public object GetVariable(string Name) { return app.SysVars.Get(Name); }

        public void SetVariable(string Name, object Value)
        {
            string name = app.SysVars.Set(Name, Value);
            app.OnSysVarChanged(name, app.SysVars.Get(name));
        }

        public void SaveAs(string FullFileName, object SaveAsType = null, object vSecurityParams = null)
        {
            app.OnBeginSave(FullFileName);
            // SaveAsType is ignored and the bytes read at Open are written unchanged; AutoCAD
            // writes the drawing in the requested version or format.
            File.WriteAllBytes(FullFileName, content);
            FullName = Path.GetFullPath(FullFileName);
            Name = Path.GetFileName(FullFileName);
            ReadOnly = false;
            app.OnEndSave(FullName);
        }

        public void Close(object SaveChanges = null, object FileName = null)
        {
            BeginClose?.Invoke();
            // Nothing here changes a drawing, so only an explicit SaveChanges:=True writes it.
            string target = FileName as string ?? FullName;
            if (SaveChanges != null && Convert.ToBoolean(SaveChanges) && target.Length > 0) SaveAs(target);
            owner.Remove(this);
        }

        /// <summary>Imports a file into the drawing; the file must exist.</summary>
        public object Import(string FileName, object InsertionPoint, double ScaleFactor)
        {
            // Nothing is added to the drawing; the call only checks that the file exists and
            // records an IMPORT line in SentCommands. AutoCAD reads the file's contents into the
            // drawing.
            if (!File.Exists(FileName)) throw new COMException("Error importing " + FileName);
            commands.Add("IMPORT " + FileName);
            return null;
        }
    }
}

namespace Autodesk.AutoCAD.Interop.Common
{
    public enum AcWindowState { acNorm = 1, acMin = 2, acMax = 3 }

    /// <summary>An ObjectDBX document: a drawing opened without the editor. The stand-in cannot read DWG contents,
    /// so an opened drawing holds the tables every drawing has (layer 0, model and paper space, their layouts).</summary>
    public class AxDbDocument
    {
        private byte[] content = new byte[0];
        public AxDbDocument() { Reset(); }

        public string Name { get; private set; } = "";
        public AcadBlocks Blocks { get; private set; }
        public AcadLayers Layers { get; private set; }
        public AcadLayouts Layouts { get; private set; }

        public void Open(string FileName, object Password = null)
        {
            content = File.ReadAllBytes(FileName);
            Name = Path.GetFullPath(FileName);
            Reset();
        }

        public void SaveAs(string FileName, object vSecurityParams = null)
        {
            File.WriteAllBytes(FileName, content);
            Name = Path.GetFullPath(FileName);
        }

        private void Reset()
        {
            var model = new AcadBlock("*Model_Space");
            var paper = new AcadBlock("*Paper_Space");
            Blocks = new AcadBlocks(new List<AcadBlock> { model, paper });
            Layers = new AcadLayers(new List<AcadLayer> { new AcadLayer("0") });
            Layouts = new AcadLayouts(new List<AcadLayout> { new AcadLayout("Model", model), new AcadLayout("Layout1", paper) });
        }
    }

    public class AcadCollection<T> : IEnumerable
    {
        protected readonly List<T> items;
        internal AcadCollection(List<T> items) { this.items = items; }
        public int Count { get { return items.Count; } }
        public T Item(object Index)
        {
            // Names are not looked up, unlike AutoCAD collections, which also take a name such as
            // "0" for a layer. Here a numeric string is parsed as an index, and any other string
            // throws FormatException.
            int i = Convert.ToInt32(Index);
            if (i < 0 || i >= items.Count) throw new COMException("Invalid index " + i);
            return items[i];
        }
        public IEnumerator GetEnumerator() { return items.ToArray().GetEnumerator(); }
    }

    public class AcadBlocks : AcadCollection<AcadBlock> { internal AcadBlocks(List<AcadBlock> b) : base(b) { } }
    public class AcadLayers : AcadCollection<AcadLayer> { internal AcadLayers(List<AcadLayer> l) : base(l) { } }
    public class AcadLayouts : AcadCollection<AcadLayout> { internal AcadLayouts(List<AcadLayout> l) : base(l) { } }

    public class AcadBlock : AcadCollection<AcadEntity>
    {
        internal AcadBlock(string name) : base(new List<AcadEntity>()) { Name = name; }
        public string Name { get; set; }
    }

    public class AcadLayer { internal AcadLayer(string name) { Name = name; } public string Name { get; set; } }

    public class AcadLayout
    {
        internal AcadLayout(string name, AcadBlock block) { Name = name; Block = block; }
        public string Name { get; private set; }
        public AcadBlock Block { get; private set; }
    }

    public class AcadEntity
    {
        public string ObjectName { get; protected set; } = "AcDbEntity";
        public string Layer { get; set; } = "0";
    }

    public class AcadText : AcadEntity
    {
        public AcadText() { ObjectName = "AcDbText"; }
        public string TextString { get; set; } = "";
    }
}
