// Stand-ins for the COM objects the project creates (ADOX.Catalog, JRO.JetEngine), on the SQLite files of JetStandIn,
// and for the COM activation calls that Mono lacks (Type.GetTypeFromProgID, Marshal.ReleaseComObject); see ComActivation.targets.
using System;
using System.IO;
using System.Runtime.InteropServices;
using Mono.Data.Sqlite;
using JetStandIn;

namespace ADOX
{
    [ProgId("ADOX.Catalog")]
    public class Catalog
    {
        public object ActiveConnection { get; set; }

        public object Create(string ConnectString)
        {
            string file = JetConnectionString.Resolve(JetConnectionString.Path(ConnectString));
            if (File.Exists(file)) throw new COMException("Database already exists.", unchecked((int)0x80040E17));
            using (var c = new SqliteConnection("Data Source=" + file + ";Version=3;Pooling=False"))
            {
                c.Open();
                using (var cmd = c.CreateCommand()) { cmd.CommandText = "PRAGMA user_version = 0"; cmd.ExecuteNonQuery(); }
            }
            ActiveConnection = ConnectString;
            return ActiveConnection;
        }
    }
}

namespace JRO
{
    [ProgId("JRO.JetEngine")]
    public class JetEngine
    {
        public void CompactDatabase(string SourceConnection, string Destconnection)
        {
            string source = JetConnectionString.Resolve(JetConnectionString.Path(SourceConnection));
            string dest = JetConnectionString.Resolve(JetConnectionString.Path(Destconnection));
            if (!File.Exists(source)) throw new COMException("Could not find file '" + source + "'.", unchecked((int)0x80004005));
            if (File.Exists(dest)) throw new COMException("Database already exists.", unchecked((int)0x80004005));
            using (var c = new SqliteConnection("Data Source=" + source + ";Version=3;Pooling=False"))
            {
                c.Open();
                using (var cmd = c.CreateCommand())
                {
                    cmd.CommandText = "VACUUM INTO '" + dest.Replace("'", "''") + "'";
                    cmd.ExecuteNonQuery();
                }
            }
        }
    }
}

namespace JetStandIn
{
    public static class ComActivation
    {
        // A class of the program whose ProgId attribute or full name is the ProgId.
        public static Type GetTypeFromProgID(string progID)
        {
            // Type.GetTypeFromProgID looks the ProgID up in the registry; this searches only the
            // types of assemblies already loaded, by ProgId attribute or full name, and like it
            // gives null when nothing matches.
            foreach (var a in AppDomain.CurrentDomain.GetAssemblies())
            {
                Type[] types;
                try { types = a.GetTypes(); } catch (System.Reflection.ReflectionTypeLoadException e) { types = e.Types; }
                foreach (var t in types)
                {
                    if (t == null) continue;
                    var p = (ProgIdAttribute)Attribute.GetCustomAttribute(t, typeof(ProgIdAttribute), false);
                    if ((p != null && string.Equals(p.Value, progID, StringComparison.OrdinalIgnoreCase)) || string.Equals(t.FullName, progID, StringComparison.OrdinalIgnoreCase))
                        return t;
                }
            }
            return null;
        }

        public static int ReleaseComObject(object o)
        {
            // Marshal.ReleaseComObject throws ArgumentException for an object that is not a COM
            // object; this returns 0 instead.
            return Marshal.IsComObject(o) ? Marshal.ReleaseComObject(o) : 0;
        }
    }
}
