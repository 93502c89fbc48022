// Build step of the Jet stand-in: Databases/<Name>*.sql (SQLite dialect, files of one name run in name order)
// become the SQLite file <out>/<Name>.mdb whenever one of its SQL files is newer than it.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using Mono.Data.Sqlite;

static class BuildDatabases
{
    [DllImport("libc", SetLastError = true)]
    static extern int rename(string oldpath, string newpath);

    static int Main(string[] args)
    {
        string sqlDir = args[0], outDir = args[1];
        Directory.CreateDirectory(outDir);
        var groups = Directory.GetFiles(sqlDir, "*.sql").OrderBy(f => Path.GetFileName(f), StringComparer.Ordinal)
            .GroupBy(f => Path.GetFileName(f).Split('.')[0]);
        int failed = 0;
        foreach (var g in groups)
        {
            string target = Path.Combine(outDir, g.Key + ".mdb");
            if (File.Exists(target) && g.All(f => File.GetLastWriteTimeUtc(f) <= File.GetLastWriteTimeUtc(target))) continue;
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
                        t.Commit();
                    }
                }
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
