/*
 * Writes log lines to one file, which the constructor creates or truncates. Each WriteLine reopens
 * the file for appending and closes it again, holding a lock so threads sharing this instance
 * don't interleave writes.
 */
using System;
using System.IO;

namespace CBMRunClient
{
    public class LogFile
    {
        private string path;
        private readonly Object FileThreadLock = new Object();
        public LogFile(string Path)
        {
            this.path = Path;
            FileStream stream = File.Open(Path, FileMode.Create);

            stream.Close();
        }

        public void WriteLine(string Line)
        {
            lock (FileThreadLock)
            {
                StreamWriter stream = new StreamWriter(File.Open(path, FileMode.Append));
                stream.WriteLine(Line);

                stream.Close();
            }
        }
    }
}
