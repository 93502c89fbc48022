namespace CBMRunService
{
    using CBMRunClient;
    using System;
    using System.IO;
    using System.ServiceModel;
    using System.Threading;

    public class Service1 : IService1
    {
        private static int lockTimer = 0;
        private static Timer locktimer = new Timer(LockTimer, null, 0, 10);
        private static readonly object padlock = new object();

        private static SimulationRunner runner = new SimulationRunner();

        private const int LockTimeout = 1000;
        private static string LockID;
        private static bool locked = false;
        private static Thread simThread;
        private SimulationDescription description;

        private static void LockTimer(object a)
        {
            if (lockTimer < LockTimeout)
                lockTimer++;
            if (lockTimer == LockTimeout && locked)
            {
                locked = false;
                LockID = "";
                Console.WriteLine("lock timed out");
            }
        }

        public void AbortSimulation()
        {
            runner.Dispose();
        }

        /// <summary>
        /// Checks to see if a specific directory exists with the specified path
        /// </summary>
        /// <param name="DirectoryName">The full path of the directory</param>
        /// <returns></returns>
        public bool DirectoryExists(string DirectoryName)
        {
            return Directory.Exists(DirectoryName);
        }

        /// <summary>
        /// Creates a new directory with the specified path/name
        /// </summary>
        /// <param name="DirectoryName">Full path of the new directory</param>
        public void CreateDirectory(string DirectoryName)
        {
            Directory.CreateDirectory(DirectoryName);
        }

        /// <summary>
        /// Checks to see if a specific file exists with the specified path
        /// </summary>
        /// <param name="FilePath">The full path to the file</param>
        /// <returns></returns>
        public bool FileExists(string FilePath)
        {
            return File.Exists(FilePath);
        }

        /// <summary>
        /// Deletes a specific file
        /// </summary>
        /// <param name="FilePath">Full path to file</param>
        public void DeleteFile(string FilePath)
        {
            File.Delete(FilePath);
        }

        /// <summary>
        /// Sends a portion of a file from a client. The file may be any type, and the file is being remotely appended to, so that a file may
        /// be sent in various 'pieces'. LEGACY SYSTEM, IF YOU CAN AVOID USING THIS, YOU SHOULD.
        /// </summary>
        /// <param name="FilePart">Portion of the file</param>
        /// <param name="FilenameAndPath">Appends to and creates if necessary the file in this path/name</param>
        public void SendFilePart(byte[] FilePart, string FilenameAndPath)
        {
            using (FileStream stream = File.Open(FilenameAndPath, FileMode.Append))
            {
                stream.Write(FilePart, 0, FilePart.Length);
            }
        }

        /// <summary>
        /// Returns all files in the specified directory and their corresponding full path
        /// </summary>
        /// <param name="DirectoryName">Full path to the directory</param>
        /// <returns></returns>
        public string[] GetFilesPathsInDirectory(string DirectoryName)
        {
            return Directory.GetFiles(DirectoryName);
        }

        /// <summary>
        /// Gets the name of all subdirectories of a specified directory
        /// </summary>
        /// <param name="DirectoryName">Full path to the parent directory</param>
        /// <returns></returns>
        public string[] GetDirectoryNamesInDirectory(string DirectoryName)
        {
            return Directory.GetDirectories(DirectoryName);
        }

        /// <summary>
        /// Reads a file from the specified start index up to an amount specified by the length parameter. LEGACY SYSTEM, IF YOU CAN AVOID USING THIS, 
        /// YOU SHOULD.
        /// </summary>
        /// <param name="FilenameAndPath">Full path to file</param>
        /// <param name="StartIndex">Byte offset in the file at which reading starts</param>
        /// <param name="Length">Length in bytes of the portion to be sent from the file</param>
        /// <returns></returns>
        public byte[] ReadFilePart(string FilenameAndPath, int StartIndex, int Length)
        {
            byte[] data = new byte[Length];
            int read;
            using (FileStream stream = File.OpenRead(FilenameAndPath))
            {
                stream.Seek(StartIndex, SeekOrigin.Begin);
                read = stream.Read(data, 0, Length);
            }
            if (read < Length)
            {
                byte[] d = new byte[read];
                for (int i = 0; i < read; i++)
                {
                    d[i] = data[i];
                }
                return d;
            }
            return data;
        }

        /// <summary>
        /// Gets length of file in bytes
        /// </summary>
        /// <param name="FilenameAndPath">Full path to file</param>
        /// <returns></returns>
        public long GetFileLength(string FilenameAndPath)
        {
            using (FileStream stream = File.OpenRead(FilenameAndPath))
            {
                return stream.Length;
            }
        }


        /// <summary>
        /// This function prompts the server to create a new thread that begins simulating data. This function will return false if a simulation
        /// is currently running, if a simulation already finished this cannot be determined.
        /// </summary>
        /// <param name="Key">The simulation's key value</param>
        /// <returns></returns>
        public bool StartSimulation(int Key, SimulationOption options)
        {
            SimulationManager manager = new SimulationManager();
            if (!SimulationRunning())
            {
                description = manager.GetSimulationDescription(Key);
                description.options = (CBMRunClient.ServiceReference1.SimulationOptions)options;
                simThread = new Thread(Run);
                Console.WriteLine("Running " + description);
                simThread.Start();
                return true;
            }
            return false;
        }

        public void Run()
        {
            runner.Run(description);
        }

        /// <summary>
        /// Returns status of thread: true if simulation is in progress, false otherwise
        /// </summary>
        /// <returns></returns>
        public bool SimulationRunning()
        {
            if (simThread != null && simThread.IsAlive)
                return true;
            return false;
        }

        /// <summary>
        /// Returns the current status text of the simulation runner, or an empty string if there is no runner.
        /// </summary>
        public string ReadCurrentSimulationStatus()
        {
            if(runner != null)
                return runner.Status;

            return "";
        }

        public int ReadCurrentSimulationProgress()
        {
            if (runner != null)
                return runner.Progress;

            return 0;
        }

        /// <summary>
        /// Simple function that returns true, which can be useful for checking if the connection is proper, which returning "s" for string
        /// may not be sufficient to determine connection. Returns true always.
        /// </summary>
        /// <returns>Whether connection succeeds (returns true always)</returns>
        public bool CheckConnection()
        {
            Console.WriteLine("Connection Established");
            return true;
        }

        //Locking and unlocking functions exist to handle concurrent clients from using one service. 

        /// <summary>
        /// Locks service for concurrent access
        /// </summary>
        /// <param name="ID"></param>
        public void Lock(string ID)
        {
            lock (padlock)
            {
                LockID = ID;
                locked = true;
                lockTimer = 0;
            }
            Console.WriteLine("Service locked by " + ID);
        }

        /// <summary>
        /// Returns ID string of the lock, or empty string if not locked
        /// </summary>
        /// <returns>ID string if locked, empty string otherwise</returns>
        public string CheckLockStatus()
        {
            lock (padlock)
            {
                if (locked)
                {
                    Console.WriteLine("Service lock status checked: service is locked");
                    return LockID;

                }
                else
                {
                    Console.WriteLine("Service lock status checked: service is not locked");
                    return "";
                }
            }
        }

        /// <summary>
        /// Resets the lock timer so that the client does not get timed out during a lengthy process
        /// </summary>
        public void ResetLockTimer()
        {
            lockTimer = 0;
        }

        /// <summary>
        /// Unlocks service, allowing for concurrent access
        /// </summary>
        public void Unlock()
        {
            lock (padlock)
            {
                LockID = "";
                locked = false;
                Console.WriteLine("Service unlocked");
            }

        }


        public Exception GetLastException()
        {
            if (runner != null && runner.LastException != null)
                return new Exception(runner.LastException.Message);
            return null;
        }
    }
}
