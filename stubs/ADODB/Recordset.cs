// Stand-in for ADO's Recordset (ADODB): a disconnected, client-side recordset over a DataTable, with fields appended
// by hand, AddNew/Update/Delete, a cursor (MoveFirst/MoveNext, EOF), Filter and Sort, and Save/Open of a file in ADO's
// rowset XML persistence format (written whatever PersistFormat is asked for; Open reads it back).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Xml;

namespace ADODB
{
    public enum DataTypeEnum
    {
        adEmpty = 0, adSmallInt = 2, adInteger = 3, adSingle = 4, adDouble = 5, adCurrency = 6, adDate = 7, adBSTR = 8,
        adBoolean = 11, adTinyInt = 16, adUnsignedTinyInt = 17, adUnsignedSmallInt = 18, adUnsignedInt = 19, adBigInt = 20,
        adUnsignedBigInt = 21, adChar = 129, adWChar = 130, adVarChar = 200, adVarWChar = 202
    }
    [Flags] public enum FieldAttributeEnum { adFldUnspecified = -1, adFldUpdatable = 4, adFldFixed = 0x10, adFldIsNullable = 0x20, adFldMayBeNull = 0x40 }
    public enum AffectEnum { adAffectCurrent = 1, adAffectGroup = 2, adAffectAll = 3 }
    public enum CursorLocationEnum { adUseServer = 2, adUseClient = 3 }
    public enum CursorTypeEnum { adOpenUnspecified = -1, adOpenForwardOnly = 0, adOpenKeyset = 1, adOpenDynamic = 2, adOpenStatic = 3 }
    public enum LockTypeEnum { adLockUnspecified = -1, adLockReadOnly = 1, adLockPessimistic = 2, adLockOptimistic = 3, adLockBatchOptimistic = 4 }
    public enum CursorOptionEnum { adHoldRecords = 0x100, adMovePrevious = 0x200, adBookmark = 0x2000, adApproxPosition = 0x4000, adUpdateBatch = 0x10000, adResync = 0x20000, adNotify = 0x40000, adFind = 0x80000, adSeek = 0x400000, adIndex = 0x800000, adAddNew = 0x1000400, adDelete = 0x1000800, adUpdate = 0x1008000 }
    public enum PersistFormatEnum { adPersistADTG = 0, adPersistXML = 1 }
    public enum ObjectStateEnum { adStateClosed = 0, adStateOpen = 1 }

    public class Field
    {
        private readonly Recordset rs;
        internal readonly DataColumn Column;
        internal Field(Recordset rs, DataColumn column, DataTypeEnum type, int size, FieldAttributeEnum attributes)
        {
            this.rs = rs; Column = column; Type = type; DefinedSize = size; Attributes = attributes;
        }
        public string Name { get { return Column.ColumnName; } }
        public DataTypeEnum Type { get; private set; }
        public int DefinedSize { get; private set; }
        public FieldAttributeEnum Attributes { get; private set; }
        public object Value
        {
            // A Null field gives null here, and assigning null stores DBNull. ADO called through
            // COM interop returns DBNull.Value for a Null field.
            get { object v = rs.Current()[Column]; return v == DBNull.Value ? null : v; }
            set { rs.Current()[Column] = value ?? DBNull.Value; }
        }
    }

    public class Fields : IEnumerable
    {
        private readonly Recordset rs;
        internal readonly List<Field> List = new List<Field>();
        internal Fields(Recordset rs) { this.rs = rs; }

        public int Count { get { return List.Count; } }

        [IndexerName("Item")]
        public Field this[object Index]
        {
            get
            {
                var name = Index as string;
                Field f = name != null ? List.FirstOrDefault(x => string.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
                                       : List.ElementAtOrDefault(Convert.ToInt32(Index));
                if (f == null) throw new IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal: " + Index);
                return f;
            }
        }

        public void Append(string Name, DataTypeEnum Type, int DefinedSize = 0, FieldAttributeEnum Attrib = FieldAttributeEnum.adFldUnspecified, object FieldValue = null)
        {
            if (rs.IsOpen) throw new InvalidOperationException("Operation is not allowed when the object is open.");
            var col = new DataColumn(Name, ClrType(Type)) { AllowDBNull = true };
            if (col.DataType == typeof(string) && DefinedSize > 0) col.MaxLength = DefinedSize;
            rs.Table.Columns.Add(col);
            List.Add(new Field(rs, col, Type, DefinedSize, Attrib));
        }

        public void Refresh() { }

        public IEnumerator GetEnumerator() { return List.GetEnumerator(); }

        internal static Type ClrType(DataTypeEnum t)
        {
            switch (t)
            {
                case DataTypeEnum.adBoolean: return typeof(bool);
                case DataTypeEnum.adTinyInt: return typeof(sbyte);
                case DataTypeEnum.adUnsignedTinyInt: return typeof(byte);
                case DataTypeEnum.adSmallInt: return typeof(short);
                case DataTypeEnum.adUnsignedSmallInt: return typeof(ushort);
                case DataTypeEnum.adInteger: return typeof(int);
                case DataTypeEnum.adUnsignedInt: return typeof(uint);
                case DataTypeEnum.adBigInt: return typeof(long);
                case DataTypeEnum.adUnsignedBigInt: return typeof(ulong);
                case DataTypeEnum.adSingle: return typeof(float);
                case DataTypeEnum.adDouble: return typeof(double);
                case DataTypeEnum.adCurrency: return typeof(decimal);
                case DataTypeEnum.adDate: return typeof(DateTime);
                default: return typeof(string);
            }
        }
    }

    public class Recordset
    {
        internal DataTable Table = new DataTable("row");
        private DataView view;
        private DataRow pending;
        private int pos;
        private bool deletedAtCursor;

        public Recordset() { Fields = new Fields(this); }

        public Fields Fields { get; private set; }
        public CursorLocationEnum CursorLocation { get; set; } = CursorLocationEnum.adUseServer;
        internal bool IsOpen { get { return view != null; } }
        public int State { get { return (int)(IsOpen ? ObjectStateEnum.adStateOpen : ObjectStateEnum.adStateClosed); } }

        /// <summary>Opens the appended fields as an empty recordset, or, given a file name, the recordset saved in it.</summary>
        public void Open(object Source = null, object ActiveConnection = null, CursorTypeEnum CursorType = CursorTypeEnum.adOpenUnspecified, LockTypeEnum LockType = LockTypeEnum.adLockUnspecified, int Options = -1)
        {
            if (IsOpen) throw new InvalidOperationException("Operation is not allowed when the object is open.");
            // Any string Source is read as a saved file, and ActiveConnection, CursorType,
            // LockType and Options are ignored. ADO would run a string Source as a command over a
            // given connection.
            if (Source is string)
            {
                Table = new DataTable("row");
                Fields.List.Clear();
                RowsetXml.Load(this, (string)Source);
            }
            view = new DataView(Table) { RowStateFilter = DataViewRowState.CurrentRows };
            pos = 0;
        }

        /// <summary>Drops the records; appended fields stay for the next Open.</summary>
        public void Close() { Opened(); view = null; pending = null; Table.Rows.Clear(); }

        /// <summary>
        /// This is always the number of records passing the filter. ADO gives -1 when it cannot
        /// determine the count, as with forward-only server cursors.
        /// </summary>
        public int RecordCount { get { Commit(); return Opened().Count; } }
        public bool EOF { get { return Opened().Count == 0 || pos >= view.Count; } }
        public bool BOF { get { return Opened().Count == 0 || pos < 0; } }

        /// <summary>
        /// On an empty recordset these only set the position, whereas ADO raises an error for
        /// MoveFirst and MoveLast. MovePrevious at BOF also stays at BOF without the error ADO
        /// raises.
        /// </summary>
        public void MoveFirst() { Commit(); Opened(); pos = 0; deletedAtCursor = false; }
        public void MoveLast() { Commit(); pos = Opened().Count - 1; deletedAtCursor = false; }
        public void MovePrevious() { Commit(); Opened(); pos = Math.Max(-1, pos - 1); deletedAtCursor = false; }
        public void MoveNext()
        {
            Commit();
            if (deletedAtCursor) { deletedAtCursor = false; return; }   // the deleted record has left the view; the next one is at pos
            if (EOF) throw new InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.");
            pos++;
        }

        /// <summary>
        /// FieldList and Values are ignored, so the new record starts empty; ADO assigns the given
        /// values to it.
        /// </summary>
        public void AddNew(object FieldList = null, object Values = null)
        {
            Commit();
            Opened();
            pending = Table.NewRow();
        }

        /// <summary>
        /// Fields and Values are ignored; ADO writes those values into the current record before
        /// saving it.
        /// </summary>
        public void Update(object Fields = null, object Values = null) { Commit(); }

        /// <summary>
        /// AffectRecords is ignored and only the current record is deleted, whereas ADO's
        /// adAffectGroup deletes every record that passes the current Filter.
        /// </summary>
        public void Delete(AffectEnum AffectRecords = AffectEnum.adAffectCurrent)
        {
            if (pending != null) { pending = null; return; }
            Current().Delete();
            deletedAtCursor = true;
        }

        /// <summary>A criteria string in DataView filter syntax (which ADO's follows), or "" / 0 for every record.</summary>
        public object Filter
        {
            get { return Opened().RowFilter; }
            // Only a criteria string is kept. Any other value, including ADO's FilterGroupEnum
            // constants or an array of bookmarks, clears the filter here, while ADO applies them.
            set { Commit(); Opened().RowFilter = value is string ? (string)value : ""; pos = 0; deletedAtCursor = false; }
        }

        public string Sort
        {
            get { return Opened().Sort; }
            set { Commit(); Opened().Sort = value ?? ""; pos = 0; deletedAtCursor = false; }
        }

        /// <summary>Writes the records that pass the filter, in the current order.</summary>
        public void Save(object Destination, PersistFormatEnum PersistFormat = PersistFormatEnum.adPersistADTG)
        {
            Commit();
            RowsetXml.Save(this, Opened().Cast<DataRowView>().Select(v => v.Row), (string)Destination);
        }

        private DataView Opened()
        {
            if (view == null) throw new InvalidOperationException("Operation is not allowed when the object is closed.");
            return view;
        }

        internal DataRow Current()
        {
            if (pending != null) return pending;
            if (EOF || BOF || deletedAtCursor) throw new InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.");
            return view[pos].Row;
        }

        private void Commit()
        {
            if (pending == null) return;
            DataRow row = pending;
            pending = null;
            Table.Rows.Add(row);
            int i = view.Cast<DataRowView>().Select(v => v.Row).ToList().IndexOf(row);
            pos = i >= 0 ? i : view.Count;
            deletedAtCursor = false;
        }
    }

    /// <summary>ADO's XML persistence format (urn:schemas-microsoft-com:rowset).</summary>
    internal static class RowsetXml
    {
        private const string S = "uuid:BDC6E3F0-6DA3-11d1-A2A3-00AA00C14882", DT = "uuid:C2F41010-65B3-11d1-A29F-00AA00C14882",
                             RS = "urn:schemas-microsoft-com:rowset", Z = "#RowsetSchema";

        private static readonly Dictionary<DataTypeEnum, string> XmlTypes = new Dictionary<DataTypeEnum, string>
        {
            { DataTypeEnum.adBoolean, "boolean" }, { DataTypeEnum.adTinyInt, "i1" }, { DataTypeEnum.adUnsignedTinyInt, "ui1" },
            { DataTypeEnum.adSmallInt, "i2" }, { DataTypeEnum.adUnsignedSmallInt, "ui2" }, { DataTypeEnum.adInteger, "int" },
            { DataTypeEnum.adUnsignedInt, "ui4" }, { DataTypeEnum.adBigInt, "i8" }, { DataTypeEnum.adUnsignedBigInt, "ui8" },
            { DataTypeEnum.adSingle, "r4" }, { DataTypeEnum.adDouble, "float" }, { DataTypeEnum.adCurrency, "i8" },
            { DataTypeEnum.adDate, "dateTime" },
        };

        public static void Save(Recordset rs, IEnumerable<DataRow> rows, string path)
        {
            var x = new XmlDocument();
            XmlElement root = x.CreateElement("xml");
            x.AppendChild(root);
            foreach (var ns in new[] { new[] { "s", S }, new[] { "dt", DT }, new[] { "rs", RS }, new[] { "z", Z } })
                root.SetAttribute("xmlns:" + ns[0], ns[1]);
            XmlElement type = (XmlElement)root.AppendChild(x.CreateElement("s", "Schema", S)).AppendChild(x.CreateElement("s", "ElementType", S));
            ((XmlElement)type.ParentNode).SetAttribute("id", "RowsetSchema");
            type.SetAttribute("name", "row");
            type.SetAttribute("content", "eltOnly");
            type.SetAttribute("updatable", RS, "true");
            var names = new List<string>();
            int n = 0;
            foreach (Field f in rs.Fields.List)
            {
                string name = XmlConvert.EncodeLocalName(f.Name);
                names.Add(name);
                var a = (XmlElement)type.AppendChild(x.CreateElement("s", "AttributeType", S));
                a.SetAttribute("name", name);
                if (name != f.Name) a.SetAttribute("name", RS, f.Name);
                a.SetAttribute("number", RS, (++n).ToString(CultureInfo.InvariantCulture));
                a.SetAttribute("nullable", RS, "true");
                a.SetAttribute("write", RS, "true");
                var d = (XmlElement)a.AppendChild(x.CreateElement("s", "datatype", S));
                string xt;
                d.SetAttribute("type", DT, XmlTypes.TryGetValue(f.Type, out xt) ? xt : "string");
                if (f.Type == DataTypeEnum.adCurrency) d.SetAttribute("dbtype", RS, "currency");
                if (f.Type == DataTypeEnum.adChar || f.Type == DataTypeEnum.adVarChar) d.SetAttribute("dbtype", RS, "str");
                if (f.DefinedSize > 0) d.SetAttribute("maxLength", DT, f.DefinedSize.ToString(CultureInfo.InvariantCulture));
            }
            ((XmlElement)type.AppendChild(x.CreateElement("s", "extends", S))).SetAttribute("type", "rs:rowbase");
            XmlNode data = root.AppendChild(x.CreateElement("rs", "data", RS));
            foreach (DataRow row in rows)
            {
                var z = (XmlElement)data.AppendChild(x.CreateElement("z", "row", Z));
                for (int i = 0; i < names.Count; i++)
                {
                    object v = row[rs.Fields.List[i].Column];
                    if (v == DBNull.Value) continue;
                    z.SetAttribute(names[i], v is DateTime ? ((DateTime)v).ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture)
                                           : v is bool ? ((bool)v ? "True" : "False")
                                           : Convert.ToString(v, CultureInfo.InvariantCulture));
                }
            }
            x.Save(path);
        }

        public static void Load(Recordset rs, string path)
        {
            var x = new XmlDocument();
            x.Load(path);
            var ns = new XmlNamespaceManager(x.NameTable);
            ns.AddNamespace("s", S); ns.AddNamespace("dt", DT); ns.AddNamespace("rs", RS); ns.AddNamespace("z", Z);
            var names = new List<string>();
            foreach (XmlElement a in x.SelectNodes("/xml/s:Schema/s:ElementType/s:AttributeType", ns))
            {
                var d = (XmlElement)a.SelectSingleNode("s:datatype", ns);
                string xt = d == null ? "string" : d.GetAttribute("type", DT), db = d == null ? "" : d.GetAttribute("dbtype", RS);
                DataTypeEnum t = db == "currency" ? DataTypeEnum.adCurrency
                               : XmlTypes.Where(p => p.Value == xt && p.Key != DataTypeEnum.adCurrency).Select(p => (DataTypeEnum?)p.Key).FirstOrDefault()
                                 ?? (db == "str" ? DataTypeEnum.adVarChar : DataTypeEnum.adVarWChar);
                int size;
                int.TryParse(d == null ? "" : d.GetAttribute("maxLength", DT), out size);
                string name = a.GetAttribute("name", RS);
                rs.Fields.Append(name.Length > 0 ? name : XmlConvert.DecodeName(a.GetAttribute("name")), t, size, FieldAttributeEnum.adFldIsNullable);
                names.Add(a.GetAttribute("name"));
            }
            foreach (XmlElement z in x.SelectNodes("/xml/rs:data//z:row", ns))
            {
                DataRow row = rs.Table.NewRow();
                for (int i = 0; i < names.Count; i++)
                {
                    XmlAttribute v = z.Attributes[names[i]];
                    if (v == null) continue;
                    Type t = rs.Fields.List[i].Column.DataType;
                    row[i] = t == typeof(bool) ? (object)(v.Value == "1" || v.Value.Equals("true", StringComparison.OrdinalIgnoreCase))
                           : t == typeof(DateTime) ? DateTime.Parse(v.Value, CultureInfo.InvariantCulture)
                           : Convert.ChangeType(v.Value, t, CultureInfo.InvariantCulture);
                }
                rs.Table.Rows.Add(row);
            }
            rs.Table.AcceptChanges();
        }
    }
}
