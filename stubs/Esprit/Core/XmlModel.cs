// Stand-in for the host API: the document's file, the stand-in's own plain XML. An element per
// object (its type name), attributes for its simple values, references to other objects by Key,
// child elements for nested values and collections.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Xml.Linq;

namespace Esprit
{
    internal static class XmlModel
    {
        private static readonly string[] NamespaceOrder = { "Esprit", "EspritTechnology", "EspritGeometry", "EspritSolids", "EspritFeatures", "EspritProperties", "EspritSimulation", "EspritTools" };

        private static Dictionary<string, Type> _types;

        internal static Type FindType(string name)
        {
            if (_types == null)
            {
                _types = new Dictionary<string, Type>(StringComparer.Ordinal);
                foreach (var t in typeof(XmlModel).Assembly.GetExportedTypes()
                    .Where(t => t.IsClass && !t.IsAbstract && !t.IsGenericTypeDefinition)
                    .OrderBy(t => { int i = Array.IndexOf(NamespaceOrder, t.Namespace); return i < 0 ? 99 : i; }))
                {
                    if (!_types.ContainsKey(t.Name)) _types[t.Name] = t;
                    _types[t.FullName] = t;
                }
            }
            _types.TryGetValue(name, out var type);
            return type;
        }

        // ---- save ----

        internal static void Save(Document doc, string fileName)
        {
            var root = new XElement("Document");
            WriteValues(root, doc, 0, doc);
            foreach (var obj in doc.GraphicsCollection)
                root.Add(WriteObject(obj, 0, doc));
            new XDocument(root).Save(fileName);
        }

        /// <summary>One object as the document file writes it (e.g. an operation for CL output).</summary>
        internal static XElement ToElement(object obj, Document doc) => WriteObject(obj, 0, doc);

        private static XElement WriteObject(object obj, int depth, Document doc)
        {
            var el = new XElement(obj.GetType().Name);
            WriteValues(el, obj, depth + 1, doc);
            return el;
        }

        private static bool IsSimple(Type t) => t.IsPrimitive || t.IsEnum || t == typeof(string) || t == typeof(decimal) || t == typeof(DateTime);

        private static IEnumerable<PropertyInfo> Persisted(Type t) =>
            t.GetProperties(BindingFlags.Public | BindingFlags.Instance)
             .Where(p => p.GetIndexParameters().Length == 0 && p.GetGetMethod() != null
                         && !typeof(Application).IsAssignableFrom(p.PropertyType)
                         && !typeof(Document).IsAssignableFrom(p.PropertyType)
                         && p.DeclaringType != typeof(EspritGeometryBase.ComGeoBase)
                         && p.GetCustomAttribute<NotSavedAttribute>() == null);

        private static void WriteValues(XElement el, object obj, int depth, Document doc)
        {
            if (depth > 16) return;
            foreach (var p in Persisted(obj.GetType()))
            {
                bool settable = p.GetSetMethod() != null;
                object value;
                try { value = p.GetValue(obj, null); } catch { continue; }
                if (value == null) continue;
                var type = p.PropertyType;
                if (IsSimple(type) || IsSimple(value.GetType()))
                {
                    if (settable) el.SetAttributeValue(p.Name, Format(value));
                }
                else if (value is GraphicObject go && doc.GraphicsCollection.Contains(go))
                {
                    if (settable) el.SetAttributeValue(p.Name, "#" + go.Key);
                }
                else if (value is IEnumerable list && !settable)
                {
                    var child = new XElement(p.Name);
                    foreach (var item in list)
                    {
                        if (item == null) continue;
                        if (item is GraphicObject g && doc.GraphicsCollection.Contains(g))
                            child.Add(new XElement("Ref", new XAttribute("Key", g.Key)));
                        else if (IsSimple(item.GetType()))
                            child.Add(new XElement("Value", Format(item)));
                        else
                            child.Add(WriteObject(item, depth, doc));
                    }
                    if (child.HasElements) el.Add(child);
                }
                // A technology is an object with values that also lists its parameters.
                else if (settable && (!(value is IEnumerable) || value is EspritTechnology.ITechnology))
                {
                    var child = new XElement(p.Name);
                    if (value.GetType() != type) child.SetAttributeValue("_type", value.GetType().FullName);
                    WriteValues(child, value, depth + 1, doc);
                    el.Add(child);
                }
            }
        }

        private static string Format(object v) =>
            v is double d ? d.ToString("R", CultureInfo.InvariantCulture)
            : v is float f ? f.ToString("R", CultureInfo.InvariantCulture)
            : v is bool b ? (b ? "true" : "false")
            : Convert.ToString(v, CultureInfo.InvariantCulture);

        // ---- load ----

        internal static void Load(Document doc, string fileName)
        {
            var root = XDocument.Load(fileName).Root;
            doc.Loading = true;
            var pending = new List<Tuple<GraphicObject, XElement>>();
            foreach (var el in root.Elements())
            {
                var type = FindType(el.Name.LocalName);
                if (type == null || !typeof(GraphicObject).IsAssignableFrom(type)) continue;
                var obj = (GraphicObject)Create(type, doc);
                obj.Key = (string)el.Attribute("Key");
                doc.GraphicsCollection.Add(obj);
                pending.Add(Tuple.Create(obj, el));
            }
            ReadValues(root, doc, doc);
            foreach (var p in pending) ReadValues(p.Item2, p.Item1, doc);
            doc.Loading = false;
            doc.ResolveLayers();
        }

        /// <summary>Creates an object, passing the document where its constructor asks for one.</summary>
        internal static object Create(Type type, Document doc)
        {
            var ctor = type.GetConstructor(new[] { typeof(Document) });
            if (ctor != null) return ctor.Invoke(new object[] { doc });
            return Activator.CreateInstance(type, true);
        }

        private static void ReadValues(XElement el, object obj, Document doc)
        {
            var props = Persisted(obj.GetType()).ToDictionary(p => p.Name);
            foreach (var a in el.Attributes())
            {
                if (a.Name.LocalName == "_type" || !props.TryGetValue(a.Name.LocalName, out var p) || p.GetSetMethod() == null) continue;
                p.SetValue(obj, Parse(a.Value, p.PropertyType, doc), null);
            }
            foreach (var child in el.Elements())
            {
                if (!props.TryGetValue(child.Name.LocalName, out var p)) continue;
                if (p.GetSetMethod() == null)
                {
                    var list = p.GetValue(obj, null);
                    if (list == null) continue;
                    var add = list.GetType().GetMethods().FirstOrDefault(m => m.Name == "Add" && m.GetParameters().Length == 1);
                    if (add == null) continue;
                    var itemType = add.GetParameters()[0].ParameterType;
                    foreach (var itemEl in child.Elements())
                    {
                        object item;
                        if (itemEl.Name.LocalName == "Ref") item = Find(doc, (string)itemEl.Attribute("Key"));
                        else if (itemEl.Name.LocalName == "Value") item = Parse(itemEl.Value, itemType, doc);
                        else
                        {
                            var t = FindType(itemEl.Name.LocalName) ?? itemType;
                            item = Create(t, doc);
                            ReadValues(itemEl, item, doc);
                        }
                        add.Invoke(list, new[] { item });
                    }
                }
                else
                {
                    var typeName = (string)child.Attribute("_type");
                    var t = typeName != null ? FindType(typeName) : p.PropertyType;
                    if (t == null || t.IsInterface || t.IsAbstract) t = FindType(p.PropertyType.Name);
                    if (t == null) continue;
                    var value = p.GetValue(obj, null) ?? Create(t, doc);
                    ReadValues(child, value, doc);
                    p.SetValue(obj, value, null);
                }
            }
        }

        private static GraphicObject Find(Document doc, string key) => doc.GraphicsCollection.FirstOrDefault(o => o.Key == key);

        private static object Parse(string text, Type type, Document doc)
        {
            if (text.StartsWith("#") && !IsSimple(type)) return Find(doc, text.Substring(1));
            var t = Nullable.GetUnderlyingType(type) ?? type;
            if (t.IsEnum) return Enum.Parse(t, text, true);
            if (t == typeof(object)) return text;
            return Convert.ChangeType(text, t, CultureInfo.InvariantCulture);
        }
    }

    /// <summary>Marks a stand-in property that the document file leaves out (derived or host-only values).</summary>
    [AttributeUsage(AttributeTargets.Property)]
    public sealed class NotSavedAttribute : Attribute { }
}
