// Build step of the Jet stand-in: Databases/<Name>*.sql (SQLite dialect, files of one name run in name order)
// become the SQLite file <out>/<Name>.mdb whenever one of its SQL files is newer than it.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using Mono.Data.Sqlite;

static class BuildDatabases
{
    [DllImport("libc", SetLastError = true)]
    static extern int rename(string oldpath, string newpath);

    [SqliteFunction(Name = "jet_single", Arguments = 1, FuncType = FunctionType.Scalar)]
    class ToSingle : SqliteFunction
    {
        public override object Invoke(object[] args)
        {
            if (!(args[0] is double)) return args[0];
            // SQLite keeps every REAL in 8 bytes, unlike a Jet SINGLE column, so the value is
            // passed through a float and back. "R" gives the float's shortest round-trip text, so
            // a stored 0.1 becomes 0.1f, prints as "0.1" and is stored again as the double 0.1.
            return double.Parse(((float)(double)args[0]).ToString("R", CultureInfo.InvariantCulture), CultureInfo.InvariantCulture);
        }
    }

    // Jet keeps a SINGLE column in 4 bytes: its values are cut to what a Single holds, as the program reads them back.
    static void RoundSingles(SqliteConnection c, SqliteTransaction t)
    {
        var columns = new List<string[]>();
        using (var cmd = c.CreateCommand())
        {
            cmd.Transaction = t;
            cmd.CommandText = "SELECT m.name, p.name FROM sqlite_master m, pragma_table_info(m.name) p WHERE m.type = 'table' AND upper(p.type) IN ('SINGLE', 'FLOAT4', 'IEEESINGLE')";
            using (var r = cmd.ExecuteReader())
                while (r.Read()) columns.Add(new[] { r.GetString(0), r.GetString(1) });
        }
        foreach (var col in columns)
            using (var cmd = c.CreateCommand())
            {
                cmd.Transaction = t;
                cmd.CommandText = "UPDATE [" + col[0] + "] SET [" + col[1] + "] = jet_single([" + col[1] + "]) WHERE typeof([" + col[1] + "]) = 'real'";
                cmd.ExecuteNonQuery();
            }
    }

    static int Main(string[] args)
    {
        string sqlDir = args[0], outDir = args[1];
        SqliteFunction.RegisterFunction(typeof(ToSingle));
        Directory.CreateDirectory(outDir);
        var groups = Directory.GetFiles(sqlDir, "*.sql").OrderBy(f => Path.GetFileName(f), StringComparer.Ordinal)
            .GroupBy(f => Path.GetFileName(f).Split('.')[0]);
        int failed = 0;
        foreach (var g in groups)
        {
            string target = Path.Combine(outDir, g.Key + ".mdb");
            if (File.Exists(target) && g.Concat(new[] { typeof(BuildDatabases).Assembly.Location }).All(f => File.GetLastWriteTimeUtc(f) <= File.GetLastWriteTimeUtc(target))) continue;
            string temp = target + "." + System.Diagnostics.Process.GetCurrentProcess().Id + ".tmp";
            File.Delete(temp);
            string current = null;
            try
            {
                using (var c = new SqliteConnection("Data Source=" + temp + ";Version=3;Pooling=False"))
                {
                    c.Open();
                    using (var t = c.BeginTransaction())
                    {
                        foreach (string f in g)
                        {
                            current = f;
                            using (var cmd = c.CreateCommand()) { cmd.Transaction = t; cmd.CommandText = File.ReadAllText(f); cmd.ExecuteNonQuery(); }
                        }
                        RoundSingles(c, t);
                        t.Commit();
                    }
                }
                // POSIX rename replaces an existing target in one step, unlike File.Move, which
                // throws when the destination already exists.
                if (rename(temp, target) != 0) throw new IOException("rename to " + target + " failed: " + Marshal.GetLastWin32Error());
                Console.WriteLine("BuildDatabases: " + target);
            }
            catch (Exception e)
            {
                File.Delete(temp);
                Console.Error.WriteLine(current + ": error JET1: " + e.Message.Replace(Environment.NewLine, " "));
                failed++;
            }
        }
        return failed == 0 ? 0 : 1;
    }
}
