namespace CBMRunClient.ServiceReference1 {
    using System.Runtime.Serialization;
    using System;
    
    
    [System.FlagsAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="SimulationOptions", Namespace="http://schemas.datacontract.org/2004/07/CBMRunService")]
    [System.SerializableAttribute()]
    public enum SimulationOptions : int {
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        RunMakelist = 1,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        DumpMakelistSVLs = 2,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        UseExistingMakelistInput = 4,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        LoadMakelistResults = 8,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        CopyMakelistResults = 16,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        CreateCBMInput = 32,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        RunCBM = 64,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        LoadCBMResults = 128,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        CopyCBMResults = 256,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(ConfigurationName="ServiceReference1.IService1")]
    public interface IService1 {
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService1/DirectoryExists", ReplyAction="http://tempuri.org/IService1/DirectoryExistsResponse")]
        bool DirectoryExists(string DirectoryName);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService1/CreateDirectory", ReplyAction="http://tempuri.org/IService1/CreateDirectoryResponse")]
        void CreateDirectory(string DirectoryName);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService1/DeleteFile", ReplyAction="http://tempuri.org/IService1/DeleteFileResponse")]
        void DeleteFile(string FilePath);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService1/FileExists", ReplyAction="http://tempuri.org/IService1/FileExistsResponse")]
        bool FileExists(string FilePath);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService1/SendFilePart", ReplyAction="http://tempuri.org/IService1/SendFilePartResponse")]
        void SendFilePart(byte[] FilePart, string FilenameAndPath);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService1/GetFilesPathsInDirectory", ReplyAction="http://tempuri.org/IService1/GetFilesPathsInDirectoryResponse")]
        string[] GetFilesPathsInDirectory(string DirectoryName);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService1/GetDirectoryNamesInDirectory", ReplyAction="http://tempuri.org/IService1/GetDirectoryNamesInDirectoryResponse")]
        string[] GetDirectoryNamesInDirectory(string DirectoryName);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService1/ReadFilePart", ReplyAction="http://tempuri.org/IService1/ReadFilePartResponse")]
        byte[] ReadFilePart(string FilenameAndPath, int StartIndex, int Length);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService1/GetFileLength", ReplyAction="http://tempuri.org/IService1/GetFileLengthResponse")]
        long GetFileLength(string FilenameAndPath);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService1/StartSimulation", ReplyAction="http://tempuri.org/IService1/StartSimulationResponse")]
        bool StartSimulation(int Key, CBMRunClient.ServiceReference1.SimulationOptions options);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService1/SimulationRunning", ReplyAction="http://tempuri.org/IService1/SimulationRunningResponse")]
        bool SimulationRunning();
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService1/ReadCurrentSimulationStatus", ReplyAction="http://tempuri.org/IService1/ReadCurrentSimulationStatusResponse")]
        string ReadCurrentSimulationStatus();
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService1/ReadCurrentSimulationProgress", ReplyAction="http://tempuri.org/IService1/ReadCurrentSimulationProgressResponse")]
        int ReadCurrentSimulationProgress();
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService1/CheckConnection", ReplyAction="http://tempuri.org/IService1/CheckConnectionResponse")]
        bool CheckConnection();
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService1/Lock", ReplyAction="http://tempuri.org/IService1/LockResponse")]
        void Lock(string ID);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService1/Unlock", ReplyAction="http://tempuri.org/IService1/UnlockResponse")]
        void Unlock();
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService1/CheckLockStatus", ReplyAction="http://tempuri.org/IService1/CheckLockStatusResponse")]
        string CheckLockStatus();
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService1/ResetLockTimer", ReplyAction="http://tempuri.org/IService1/ResetLockTimerResponse")]
        void ResetLockTimer();
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService1/GetLastException", ReplyAction="http://tempuri.org/IService1/GetLastExceptionResponse")]
        System.Exception GetLastException();
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService1/AbortSimulation", ReplyAction="http://tempuri.org/IService1/AbortSimulationResponse")]
        void AbortSimulation();
    }
}
