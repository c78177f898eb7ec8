// Stand-in for the host method editor's API (the real one can't be had): only the members the
// phase-property library calls, written from its callers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Reflection;
using System.Runtime.Serialization;
using System.Xml;
using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.API
{
    /// <summary>Writes a settings object to XML and reads it back: every instance field (private and
    /// inherited) by name, nested objects, arrays and lists (IList, e.g. CollectionBase), enums,
    /// NaN. Values are invariant-culture attributes; an element whose runtime type differs from the
    /// field's type carries the type name. Loading creates the object through its parameterless
    /// constructor (so defaults of fields missing in the XML stay) and sets the fields found.</summary>
    public static class SerializationUtilities
    {
        private const BindingFlags InstanceFields = BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.DeclaredOnly;

        public static PhasePropertyXmlDocument SaveSettings(PhasePropertyControlSettings settings)
        {
            if (settings == null) return null;
            var doc = new XmlDocument();
            XmlElement root = doc.CreateElement("PhaseSettings");
            doc.AppendChild(root);
            root.SetAttribute("type", settings.GetType().FullName);
            WriteFields(root, settings);
            return new PhasePropertyXmlDocument(doc);
        }

        /// <summary>Reads the settings back; null when the document is not settings of a type in
        /// the assembly (or the host's).</summary>
        public static PhasePropertyControlSettings LoadSettings(PhasePropertyXmlDocument xml, Assembly assembly)
        {
            XmlElement root = xml == null || xml.Document == null ? null : xml.Document.DocumentElement;
            if (root == null || root.Name != "PhaseSettings") return null;
            Type type = FindType(root.GetAttribute("type"), assembly);
            if (type == null || !typeof(PhasePropertyControlSettings).IsAssignableFrom(type)) return null;
            try
            {
                object settings = Create(type);
                ReadFields(root, settings, assembly);
                return (PhasePropertyControlSettings)settings;
            }
            catch (Exception ex) when (ex is FormatException || ex is InvalidCastException || ex is ArgumentException || ex is OverflowException || ex is MissingMethodException)
            {
                return null;
            }
        }

        private static List<FieldInfo> Fields(Type type)
        {
            var fields = new List<FieldInfo>();
            for (Type t = type; t != null && t != typeof(object) && t != typeof(ValueType); t = t.BaseType)
                foreach (FieldInfo f in t.GetFields(InstanceFields))
                    if (!f.IsNotSerialized && !typeof(Delegate).IsAssignableFrom(f.FieldType)) fields.Add(f);
            return fields;
        }

        private static void WriteFields(XmlElement element, object obj)
        {
            foreach (FieldInfo f in Fields(obj.GetType()))
                WriteValue(element, XmlConvert.EncodeLocalName(f.Name), f.FieldType, f.GetValue(obj));
        }

        private static void WriteValue(XmlElement parent, string name, Type declared, object value)
        {
            XmlElement e = parent.OwnerDocument.CreateElement(name);
            parent.AppendChild(e);
            if (value == null) { e.SetAttribute("null", "true"); return; }
            Type type = value.GetType();
            if (type != declared && Nullable.GetUnderlyingType(declared) != type) e.SetAttribute("type", type.FullName);
            if (IsScalar(type))
            {
                e.SetAttribute("v", Convert.ToString(value, CultureInfo.InvariantCulture) ?? string.Empty);
                if (type == typeof(float)) e.SetAttribute("v", ((float)value).ToString("R", CultureInfo.InvariantCulture));
                if (type == typeof(double)) e.SetAttribute("v", ((double)value).ToString("R", CultureInfo.InvariantCulture));
            }
            else if (type.IsArray)
            {
                foreach (object item in (Array)value) WriteValue(e, "item", type.GetElementType(), item);
            }
            else if (value is IList)
            {
                foreach (object item in (IList)value) WriteValue(e, "item", ItemType(type), item);
            }
            else
            {
                WriteFields(e, value);
            }
        }

        private static void ReadFields(XmlElement element, object obj, Assembly assembly)
        {
            List<FieldInfo> fields = Fields(obj.GetType());
            foreach (XmlNode node in element.ChildNodes)
            {
                XmlElement e = node as XmlElement;
                if (e == null) continue;
                string name = XmlConvert.DecodeName(e.Name);
                FieldInfo field = fields.Find(f => f.Name == name);
                if (field == null) continue;
                fields.Remove(field);
                field.SetValue(obj, ReadValue(e, field.FieldType, field.GetValue(obj), assembly));
            }
        }

        private static object ReadValue(XmlElement e, Type declared, object current, Assembly assembly)
        {
            if (e.GetAttribute("null") == "true") return null;
            Type type = declared;
            if (e.HasAttribute("type")) type = FindType(e.GetAttribute("type"), assembly) ?? declared;
            type = Nullable.GetUnderlyingType(type) ?? type;
            if (IsScalar(type))
            {
                string v = e.GetAttribute("v");
                if (type == typeof(string)) return v;
                if (type.IsEnum) return Enum.Parse(type, v);
                if (type == typeof(DateTime)) return DateTime.Parse(v, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind);
                return Convert.ChangeType(v, type, CultureInfo.InvariantCulture);
            }
            if (type.IsArray)
            {
                var items = new List<object>();
                foreach (XmlNode n in e.ChildNodes)
                    if (n is XmlElement) items.Add(ReadValue((XmlElement)n, type.GetElementType(), null, assembly));
                Array array = Array.CreateInstance(type.GetElementType(), items.Count);
                for (int i = 0; i < items.Count; i++) array.SetValue(items[i], i);
                return array;
            }
            if (typeof(IList).IsAssignableFrom(type))
            {
                IList list = current != null && current.GetType() == type ? (IList)current : (IList)Create(type);
                list.Clear();
                foreach (XmlNode n in e.ChildNodes)
                    if (n is XmlElement) list.Add(ReadValue((XmlElement)n, ItemType(type), null, assembly));
                return list;
            }
            object obj = current != null && current.GetType() == type && !type.IsValueType ? current : Create(type);
            ReadFields(e, obj, assembly);
            return obj;
        }

        private static bool IsScalar(Type t)
        {
            return t.IsPrimitive || t.IsEnum || t == typeof(string) || t == typeof(decimal) || t == typeof(DateTime);
        }

        private static Type ItemType(Type listType)
        {
            foreach (Type i in listType.GetInterfaces())
                if (i.IsGenericType && i.GetGenericTypeDefinition() == typeof(IList<>)) return i.GetGenericArguments()[0];
            return typeof(object);
        }

        private static object Create(Type type)
        {
            if (type.IsValueType) return Activator.CreateInstance(type);
            ConstructorInfo ctor = type.GetConstructor(BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, Type.EmptyTypes, null);
            return ctor != null ? ctor.Invoke(null) : FormatterServices.GetUninitializedObject(type);
        }

        private static Type FindType(string name, Assembly assembly)
        {
            if (string.IsNullOrEmpty(name)) return null;
            Type t = (assembly != null ? assembly.GetType(name) : null) ?? typeof(SerializationUtilities).Assembly.GetType(name) ?? Type.GetType(name);
            if (t != null) return t;
            foreach (Assembly a in AppDomain.CurrentDomain.GetAssemblies())
                if ((t = a.GetType(name)) != null) return t;
            return null;
        }
    }
}
