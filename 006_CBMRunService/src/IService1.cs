/*
 * Declares a WCF service contract for remote file operations, chunked file transfer, simulation
 * control and a single shared lock, plus a flags enum choosing simulation stages. A client sends a
 * file with repeated SendFilePart calls. It reads one back with GetFileLength and then
 * ReadFilePart at increasing offsets. After StartSimulation, the client polls SimulationRunning,
 * ReadCurrentSimulationStatus and ReadCurrentSimulationProgress.
 */
namespace CBMRunService
{
    using CBMRunClient;
    using System;
    using System.Runtime.Serialization;
    using System.ServiceModel;

    [ServiceContract]
    public interface IService1
    {
        //Directory functions
        [OperationContract]
        bool DirectoryExists(string DirectoryName);

        [OperationContract]
        void CreateDirectory(string DirectoryName);


        //File functions
        [OperationContract]
        void DeleteFile(string FilePath);

        [OperationContract]
        bool FileExists(string FilePath);

        /// <summary>
        /// Each call appends to the target file, so resending a part duplicates its bytes; delete
        /// the file first to start fresh.
        /// </summary>
        [OperationContract]
        void SendFilePart(byte[] FilePart, string FilenameAndPath);


        //Dir info functions
        [OperationContract]
        string[] GetFilesPathsInDirectory(string DirectoryName);

        [OperationContract]
        string[] GetDirectoryNamesInDirectory(string DirectoryName);


        //File info functions
        [OperationContract]
        byte[] ReadFilePart(string FilenameAndPath, int StartIndex, int Length);

        [OperationContract]
        long GetFileLength(string FilenameAndPath);


        [OperationContract]
        bool StartSimulation(int Key, SimulationOption options);

        [OperationContract]
        bool SimulationRunning();

        [OperationContract]
        string ReadCurrentSimulationStatus();

        [OperationContract]
        int ReadCurrentSimulationProgress();

        [OperationContract]
        bool CheckConnection();

        /// <summary>
        /// A lock expires after a period of client inactivity unless ResetLockTimer is called in
        /// time.
        /// </summary>
        [OperationContract]
        void Lock(string ID);

        [OperationContract]
        void Unlock();

        [OperationContract]
        string CheckLockStatus();

        [OperationContract]
        void ResetLockTimer();

        [OperationContract]
        Exception GetLastException();

        [OperationContract]
        void AbortSimulation();
    }

    /// <summary>
    /// Each value is a distinct bit, so stages combine with OR, e.g. RunMakelist | RunCBM gives
    /// 0x41; the wire name is SimulationOptions.
    /// </summary>
    [Flags]
    [DataContract(Name = "SimulationOptions")]
    public enum SimulationOption
    {
        [EnumMember()]
        RunMakelist = 0x1,
        [EnumMember()]
        DumpMakelistSVLs = 0x2,
        [EnumMember()]
        UseExistingMakelistInput = 0x4,
        [EnumMember()]
        LoadMakelistResults = 8,
        [EnumMember()]
        CopyMakelistResults = 0x10,
        [EnumMember()]
        CreateCBMInput = 0x20,
        [EnumMember()]
        RunCBM = 0x40,
        [EnumMember()]
        LoadCBMResults = 0x80,
        [EnumMember()]
        CopyCBMResults = 0x100
    }
}
