namespace CBMRunClient.ServiceReference1 {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public class Service1Client : System.ServiceModel.ClientBase<IService1>, IService1 {
        public Service1Client() {
        }
        
        public Service1Client(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public Service1Client(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public Service1Client(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public Service1Client(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        public bool DirectoryExists(string DirectoryName) {
            return base.Channel.DirectoryExists(DirectoryName);
        }
        
        public void CreateDirectory(string DirectoryName) {
            base.Channel.CreateDirectory(DirectoryName);
        }
        
        public void DeleteFile(string FilePath) {
            base.Channel.DeleteFile(FilePath);
        }
        
        public bool FileExists(string FilePath) {
            return base.Channel.FileExists(FilePath);
        }
        
        public void SendFilePart(byte[] FilePart, string FilenameAndPath) {
            base.Channel.SendFilePart(FilePart, FilenameAndPath);
        }
        
        public string[] GetFilesPathsInDirectory(string DirectoryName) {
            return base.Channel.GetFilesPathsInDirectory(DirectoryName);
        }
        
        public string[] GetDirectoryNamesInDirectory(string DirectoryName) {
            return base.Channel.GetDirectoryNamesInDirectory(DirectoryName);
        }
        
        public byte[] ReadFilePart(string FilenameAndPath, int StartIndex, int Length) {
            return base.Channel.ReadFilePart(FilenameAndPath, StartIndex, Length);
        }
        
        public long GetFileLength(string FilenameAndPath) {
            return base.Channel.GetFileLength(FilenameAndPath);
        }
        
        public bool StartSimulation(int Key, SimulationOptions options) {
            return base.Channel.StartSimulation(Key, options);
        }
        
        public bool SimulationRunning() {
            return base.Channel.SimulationRunning();
        }
        
        public string ReadCurrentSimulationStatus() {
            return base.Channel.ReadCurrentSimulationStatus();
        }
        
        public int ReadCurrentSimulationProgress() {
            return base.Channel.ReadCurrentSimulationProgress();
        }
        
        public bool CheckConnection() {
            return base.Channel.CheckConnection();
        }
        
        public void Lock(string ID) {
            base.Channel.Lock(ID);
        }
        
        public void Unlock() {
            base.Channel.Unlock();
        }
        
        public string CheckLockStatus() {
            return base.Channel.CheckLockStatus();
        }
        
        public void ResetLockTimer() {
            base.Channel.ResetLockTimer();
        }
        
        public System.Exception GetLastException() {
            return base.Channel.GetLastException();
        }
        
        public void AbortSimulation() {
            base.Channel.AbortSimulation();
        }
    }
}
