/*
 * Hosts Service1 as a WCF service configured from the application config and keeps the process
 * alive.
 */
namespace CBMRunService
{
    using CBMRunClient;
    using System.ServiceModel;
    using System.ServiceModel.Description;

    internal class Program
    {
        private static void Main(string[] args)
        {
            using (ServiceHost host = new ServiceHost(typeof(Service1)))
            {
                host.Open();
                // This loop never exits, so the host is never closed by this code.
                while (true)
                    System.Threading.Thread.Sleep(1000);
            }
        }
    }
}
