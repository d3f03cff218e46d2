// Lists the public read/write properties of plain value types of every public class in telnoRia
// (except those clsReturnValueBase declares), one "Class<TAB>Property<TAB>Type<TAB>Nullable" a line:
// the columns of the EF model and of db/schema.sql that model.py writes.
// Run: mono PropertyDump.exe ../../../src/bin/Debug/telnoRia.dll properties.tsv
using System; using System.Linq; using System.Reflection; using System.Text;
class PropertyDump {
    static void Main(string[] args) {
        var assembly = Assembly.LoadFrom(args[0]);
        var text = new StringBuilder();
        foreach (var type in assembly.GetTypes().Where(t => t.IsClass && t.IsPublic && !t.IsAbstract && t.Namespace == "telnoRia")) {
            foreach (var p in type.GetProperties(BindingFlags.Public | BindingFlags.Instance)) {
                if (!p.CanRead || !p.CanWrite || p.GetIndexParameters().Length > 0 || p.DeclaringType.Name == "clsReturnValueBase") continue;
                var t = p.PropertyType; var nullable = false;
                var under = Nullable.GetUnderlyingType(t); if (under != null) { t = under; nullable = true; }
                if (!(t.IsPrimitive || t == typeof(string) || t == typeof(decimal) || t == typeof(DateTime) || t == typeof(byte[]) || t == typeof(TimeSpan))) continue;
                if (t == typeof(string) || t == typeof(byte[])) nullable = true;
                text.AppendLine(type.Name + "\t" + p.Name + "\t" + t.Name + "\t" + (nullable ? "1" : "0"));
            }
        }
        System.IO.File.WriteAllText(args[1], text.ToString());
    }
}
