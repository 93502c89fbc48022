/*
 * Wraps the service client held by a Connection to move files and whole folder trees between this
 * machine and a remote server, and to run a simulation there. Uploads read a local file in chunks
 * of up to BufferSize bytes and pass each one to SendFilePart, after removing any old remote copy
 * and creating the remote folder. Downloads first ask for the remote length, then request
 * ReadFilePart chunks at offsets 0, BufferSize, 2*BufferSize and so on. SendDirectory and
 * CopyDirectory walk subfolders recursively and call SendFile or ReadFile for each file.
 * StartSimulation blocks the caller, polling until the server reports that the run has ended.
 */
using System;
using System.IO;
using System.Threading;
using System.ServiceModel;
using CBMRunClient.ServiceReference1;
using System.Windows.Forms;
using Global;

namespace CBMRunClient
{
    /// <summary>
    /// This is the main client class that can operate on and 
    /// control a server at a given ip address.
    /// </summary>
    public class ClientConnection
    {
        /// <summary>
        /// Chunk size in bytes for both uploads and downloads; each SendFile call allocates one
        /// buffer of this size and reuses it for every chunk.
        /// </summary>
        private const int BufferSize = 1000000;
        /// <summary>
        /// Every operation goes through this connection's client proxy; the class keeps no other
        /// state.
        /// </summary>
        private Connection remoteConnection;

        public ClientConnection(Connection remoteConnection)
        {
            this.remoteConnection = remoteConnection;
        }

        public void SendFile(string LocalFilePath, string DestinationFilePath)
        {
            // Clearing the destination first means the parts sent below start with no file at
            // DestinationFilePath; the parent folder is created if it is absent.
            if (remoteConnection.client.FileExists(DestinationFilePath)) remoteConnection.client.DeleteFile(DestinationFilePath);
            if (!remoteConnection.client.DirectoryExists(Path.GetDirectoryName(DestinationFilePath))) remoteConnection.client.CreateDirectory(Path.GetDirectoryName(DestinationFilePath));
            byte[] buffer = new byte[BufferSize];
            using (FileStream fs = File.OpenRead(LocalFilePath))
            {
                long length = fs.Length;
                // The counter steps by BufferSize up to the file length: a 2,500,000-byte file
                // makes three passes that read 1,000,000, 1,000,000 and 500,000 bytes.
                for (int i = 0; i < length; i += BufferSize)
                {
                    int bytesRead = fs.Read(buffer, 0, BufferSize);
                    // A short read, which is normally the last chunk, is copied into an array of
                    // exactly that size, so the server gets only the bytes just read and not the
                    // leftover tail of the shared buffer. In the example above, the third pass
                    // sends a 500,000-byte array.
                    if (bytesRead < BufferSize)
                    {
                        byte[] newBuffer = new byte[bytesRead];
                        for (int j = 0; j < bytesRead; j++)
                            newBuffer[j] = buffer[j];
                        remoteConnection.client.SendFilePart(newBuffer, DestinationFilePath);
                    }
                    else remoteConnection.client.SendFilePart(buffer, DestinationFilePath);
                }
            }
        }

        public void ReadFile(string LocalDestination, string RemotePath)
        {
            // The remote length drives the loop: for 1,500,000 bytes, parts are requested at
            // offsets 0 and 1,000,000, each for up to BufferSize bytes.
            long length = remoteConnection.client.GetFileLength(RemotePath);
            // Any existing local file is replaced, so the download never mixes with old content.
            if (File.Exists(LocalDestination)) File.Delete(LocalDestination);
            using (FileStream fs = File.Open(LocalDestination, FileMode.Create))
            {
                for (int i = 0; i < length; i += BufferSize)
                {
                    byte[] bytes = remoteConnection.client.ReadFilePart(RemotePath, i, BufferSize);
                    // Writing bytes.Length rather than BufferSize keeps a shorter final part at
                    // its real size.
                    fs.Write(bytes, 0, bytes.Length);
                }
            }
        }

        /// <summary>
        /// Passes on whatever exception object the server reports for its last failure; nothing is
        /// thrown on this side.
        /// </summary>
        public Exception GetLastException()
        {
            return remoteConnection.client.GetLastException();
        }

        /// <summary>
        /// Recursive upload that sends the files at this level first and then each subfolder.
        /// </summary>
        public void SendDirectory(string LocalDirectoryName, string RemoteDirectoryName)
        {
            if (!remoteConnection.client.DirectoryExists(RemoteDirectoryName)) remoteConnection.client.CreateDirectory(RemoteDirectoryName);
            // Each file is sent under RemoteDirectoryName with its local file name.
            foreach (string filePath in Directory.GetFiles(LocalDirectoryName))
                if (Path.GetFileName(filePath) != "log.txt") //Don't send this temp file
                    SendFile(filePath, Path.Combine(RemoteDirectoryName, Path.GetFileName(filePath)));
            // Each subfolder keeps its name: for local C:\P\Sub and remote R, its contents go to
            // R\Sub.
            foreach (string directoryPath in Directory.GetDirectories(LocalDirectoryName))
                SendDirectory(directoryPath, Path.Combine(RemoteDirectoryName, Path.GetFileName(directoryPath)));
        }

        public void Abort()
        {
            remoteConnection.client.AbortSimulation();
        }

        public string ReadCurrentSimulationStatus()
        {
            return remoteConnection.client.ReadCurrentSimulationStatus();
        }

        public int ReadCurrentSimulationProgress()
        {
            return remoteConnection.client.ReadCurrentSimulationProgress();
        }

        /// <summary>
        /// Blocking call that returns only after SimulationRunning reports false, checking every
        /// 100 ms; the first 100 ms wait happens before the first check.
        /// </summary>
        public void StartSimulation(int Key, SimulationOptions Options)
        {
            remoteConnection.client.StartSimulation(Key, Options);
            Thread.Sleep(100);
            while (remoteConnection.client.SimulationRunning())
                Thread.Sleep(100); //Give some time between queries for running
        }

        /// <summary>
        /// Recursive download that mirrors SendDirectory. File paths from the server are joined to
        /// RemoteDirectoryName, and each local copy keeps only its file name.
        /// </summary>
        public void CopyDirectory(string RemoteDirectoryName, string LocalDirectoryName)
        {
            if (!Directory.Exists(LocalDirectoryName))
                Directory.CreateDirectory(LocalDirectoryName);
            string[] filePaths = remoteConnection.client.GetFilesPathsInDirectory(RemoteDirectoryName);
            foreach (string filePath in filePaths)
            {
                ReadFile(Path.Combine(LocalDirectoryName, Path.GetFileName(filePath)), Path.Combine(RemoteDirectoryName, filePath));
            }
            string[] directoryPaths = remoteConnection.client.GetDirectoryNamesInDirectory(RemoteDirectoryName);
            foreach (string directoryPath in directoryPaths)
            {
                // Only the last segment names the local folder, so a returned "A\B\Run1" becomes
                // LocalDirectoryName\Run1, while the full returned path is joined to
                // RemoteDirectoryName for the recursive call.
                string[] fragments = directoryPath.Split(Path.DirectorySeparatorChar);
                string directory = fragments[fragments.Length - 1];
                CopyDirectory(Path.Combine(RemoteDirectoryName, directoryPath), Path.Combine(LocalDirectoryName, directory));
            }
        }

        public void ResetLockTimer()
        {
            remoteConnection.client.ResetLockTimer();
        }
    }
}
