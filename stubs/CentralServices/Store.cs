// Stand-in for the central services' database: one DataSet of text columns, kept in one XML file
// (store/central.xml). The first start copies seed.xml into it. Also turns the proxies' objects
// into rows and back (nested objects as "Parent.Member" columns).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Xml.Serialization;

namespace CentralServices
{
    public class Store
    {
        private readonly DataSet ds = new DataSet("Central");
        private readonly string path;

        public Store(string path, string seedPath)
        {
            this.path = path;
            if (File.Exists(path))
                ds.ReadXml(path, XmlReadMode.ReadSchema);
            else if (File.Exists(seedPath))
            {
                ds.ReadXml(seedPath, XmlReadMode.InferSchema);
                foreach (DataTable t in ds.Tables) t.Constraints.Clear();
                foreach (DataRelation rel in ds.Relations.Cast<DataRelation>().ToList()) ds.Relations.Remove(rel);
            }
        }

        public void Save()
        {
            Directory.CreateDirectory(Path.GetDirectoryName(path));
            ds.WriteXml(path, XmlWriteMode.WriteSchema);
        }

        public DataTable Table(string name)
        {
            DataTable t = ds.Tables[name];
            if (t == null) t = ds.Tables.Add(name);
            return t;
        }

        public bool Has(string name) { return ds.Tables.Contains(name); }

        public IEnumerable<string> TableNames { get { return ds.Tables.Cast<DataTable>().Select(t => t.TableName); } }

        /// <summary>Adds a row of the given values, adding the columns it lacks.</summary>
        public DataRow Add(string table, IDictionary<string, string> values)
        {
            DataTable t = Table(table);
            foreach (string c in values.Keys)
                if (!t.Columns.Contains(c)) t.Columns.Add(c, typeof(string));
            DataRow r = t.NewRow();
            foreach (var kv in values) r[kv.Key] = (object)kv.Value ?? DBNull.Value;
            t.Rows.Add(r);
            return r;
        }

        private readonly Dictionary<string, HashSet<string>> firmas = new Dictionary<string, HashSet<string>>();

        private static string Firma(IEnumerable<KeyValuePair<string, string>> values)
        {
            return string.Join("\u0001", values.Where(kv => kv.Value != null).OrderBy(kv => kv.Key, StringComparer.Ordinal).Select(kv => kv.Key + "=" + kv.Value));
        }

        private static string Firma(DataRow r)
        {
            return Firma(r.Table.Columns.Cast<DataColumn>().Select(c => new KeyValuePair<string, string>(c.ColumnName, Get(r, c.ColumnName))));
        }

        /// <summary>Adds the row unless a row with the same values is already stored (rows of such tables are not changed afterwards).</summary>
        public bool AddOnce(string table, IDictionary<string, string> values)
        {
            HashSet<string> set;
            if (!firmas.TryGetValue(table, out set))
                firmas[table] = set = new HashSet<string>(Rows(table).Select(Firma));
            if (!set.Add(Firma(values))) return false;
            Add(table, values);
            return true;
        }

        public IEnumerable<DataRow> Rows(string table)
        {
            return Has(table) ? ds.Tables[table].Rows.Cast<DataRow>().ToList() : new List<DataRow>();
        }

        public void Set(DataRow r, string column, string value)
        {
            if (!r.Table.Columns.Contains(column)) r.Table.Columns.Add(column, typeof(string));
            r[column] = (object)value ?? DBNull.Value;
        }

        public static string Get(DataRow r, string column)
        {
            if (!r.Table.Columns.Contains(column) || r[column] == DBNull.Value) return null;
            return Convert.ToString(r[column], CultureInfo.InvariantCulture);
        }

        // ---- objects of the proxies' types <-> rows ----

        private static bool IsSimple(Type t)
        {
            return t.IsPrimitive || t.IsEnum || t == typeof(string) || t == typeof(decimal) || t == typeof(DateTime) || t == typeof(Guid);
        }

        private static IEnumerable<PropertyInfo> Members(Type t)
        {
            return t.GetProperties(BindingFlags.Public | BindingFlags.Instance)
                .Where(p => p.CanRead && p.CanWrite && p.GetIndexParameters().Length == 0 && !p.IsDefined(typeof(XmlIgnoreAttribute), true));
        }

        public static string Text(object v)
        {
            if (v == null) return null;
            if (v is DateTime) return ((DateTime)v).ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture);
            if (v is bool) return (bool)v ? "true" : "false";
            var f = v as IFormattable;
            return f != null ? f.ToString(null, CultureInfo.InvariantCulture) : v.ToString();
        }

        public static object Parse(string s, Type t)
        {
            Type u = Nullable.GetUnderlyingType(t) ?? t;
            if (s == null) return null;
            if (u == typeof(string)) return s;
            if (s.Trim().Length == 0) return null;
            if (u == typeof(bool)) return s.Trim() == "1" || s.Trim().Equals("true", StringComparison.OrdinalIgnoreCase);
            if (u == typeof(DateTime)) return DateTime.Parse(s, CultureInfo.InvariantCulture);
            if (u.IsEnum) return Enum.Parse(u, s);
            if (u == typeof(Guid)) return new Guid(s);
            return Convert.ChangeType(s, u, CultureInfo.InvariantCulture);
        }

        /// <summary>The object's simple members as text, nested objects as "Parent.Member".</summary>
        public static Dictionary<string, string> Flatten(object o)
        {
            var d = new Dictionary<string, string>();
            Flatten(o, "", d);
            return d;
        }

        private static void Flatten(object o, string prefix, Dictionary<string, string> d)
        {
            if (o == null) return;
            foreach (PropertyInfo p in Members(o.GetType()))
            {
                Type t = Nullable.GetUnderlyingType(p.PropertyType) ?? p.PropertyType;
                object v = p.GetValue(o, null);
                if (IsSimple(t)) { if (v != null) d[prefix + p.Name] = Text(v); }
                else if (t.IsArray || typeof(IEnumerable).IsAssignableFrom(t)) continue;
                else Flatten(v, prefix + p.Name + ".", d);
            }
        }

        /// <summary>An object of type t filled from the row's columns (those Flatten would write).</summary>
        public static object ToObject(DataRow r, Type t, string prefix = "")
        {
            object o = Activator.CreateInstance(t);
            foreach (PropertyInfo p in Members(t))
            {
                Type pt = Nullable.GetUnderlyingType(p.PropertyType) ?? p.PropertyType;
                if (IsSimple(pt))
                {
                    string s = Get(r, prefix + p.Name);
                    if (s != null) p.SetValue(o, Parse(s, p.PropertyType), null);
                }
                else if (!pt.IsArray && !typeof(IEnumerable).IsAssignableFrom(pt))
                {
                    string sub = prefix + p.Name + ".";
                    if (r.Table.Columns.Cast<DataColumn>().Any(c => c.ColumnName.StartsWith(sub) && r[c] != DBNull.Value))
                        p.SetValue(o, ToObject(r, pt, sub), null);
                }
            }
            return o;
        }

        /// <summary>Reads a member of a proxy object by name (any case); null when it has none.</summary>
        public static object Member(object o, string name)
        {
            if (o == null) return null;
            PropertyInfo p = o.GetType().GetProperty(name) ?? o.GetType().GetProperty(name, BindingFlags.Public | BindingFlags.Instance | BindingFlags.IgnoreCase);
            return p == null ? null : p.GetValue(o, null);
        }

        public static string MemberText(object o, string name)
        {
            return Text(Member(o, name));
        }

        /// <summary>Sets a member of a proxy object by name, converting the value; false when it has none.</summary>
        public static bool SetMember(object o, string name, object value)
        {
            PropertyInfo p = o.GetType().GetProperty(name);
            if (p == null || !p.CanWrite) return false;
            if (value != null && !p.PropertyType.IsInstanceOfType(value))
                value = Parse(Text(value), p.PropertyType);
            p.SetValue(o, value, null);
            return true;
        }
    }
}
