/*
 * Keeps a process-wide pool of service clients keyed by server IP, each holding a lock on its
 * server for the current user. TryAddConnection creates a client, checks that the server answers
 * and reports no lock, takes the lock with the given ID and pools the client. It also stores that
 * ID, which GetConnection reuses for an IP that is not yet pooled. MaintainLocks keeps pooled
 * locks alive and drops servers that no longer answer, while ReleaseConnection and Clear unlock
 * and remove entries.
 */
using CBMRunClient.ServiceReference1;
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;

namespace CBMRunClient
{
    public class Connection
    {
        public Service1Client client;

        /// <summary>
        /// Builds the service address on port 8731 for the given host.
        /// </summary>
        private string GetEndPointAddress(string IP)
        {
            return "http://" + IP + ":8731/Design_Time_Addresses/CBMRunService/Service1/"; //NonIIS
            
        }

        public Connection(string IP)
        {
            client = new Service1Client("WSHttpBinding_IService1", GetEndPointAddress(IP));            
        }


        /// <summary>
        /// Only a missing endpoint counts as not connected; any other communication error reaches
        /// the caller.
        /// </summary>
        public bool Connected()
        {
            try
            {
                return client.CheckConnection();
            }
            catch (EndpointNotFoundException)
            {
                return false;
            }
        }
    }


    public enum ServerConnectionStatus {Locked, Connected, NotFound};

    public class ConnectionPool
    {
        public static string UserID;
        /// <summary>
        /// Static, so one pool is shared by the whole process; keys are the IP strings passed in.
        /// </summary>
        static Dictionary<string, Connection> Connections = new Dictionary<string,Connection>();

        public static Connection GetConnection(string ConnectionKey)
        {
            if (Connections.ContainsKey(ConnectionKey))
            {
                return Connections[ConnectionKey];
            }
            else
            {
                // Uses the ID stored by the latest TryAddConnection; a locked or unreachable
                // server ends in ArgumentException.
                if (TryAddConnection(ConnectionKey, UserID) == ServerConnectionStatus.Connected)
                {
                    return Connections[ConnectionKey];
                }
                else
                {
                    throw new ArgumentException();
                }
            }
        }

        public static List<string> IPs
        {
            get 
            {
                // The loopback address always comes first whether or not it is pooled, followed by
                // the pooled IPs.
                List<string> result = new List<string>() { "127.0.0.1" };
                result.AddRange(Connections.Keys.ToList());
                return result;
            }
        }

        public static void ReleaseConnection(string IP)
        {
            if (Connections.ContainsKey(IP))
            {
                // Unlock runs before removal, so if it throws the entry stays pooled.
                Connections[IP].client.Unlock();
                Connections.Remove(IP);
            }
        }

        public static void Clear()
        {
            foreach (KeyValuePair<string, Connection> kvpConnection in Connections)
            {
                try
                {
                    // Unreachable servers are not unlocked but are still dropped by the Clear
                    // below.
                    kvpConnection.Value.client.Unlock();
                }
                catch (EndpointNotFoundException)
                {
                }
            }
             Connections.Clear();
        }

        public static void MaintainLocks() 
        {
            List<string> ConnectionsToDelete = new List<string>();
            foreach (KeyValuePair<string, Connection> kvpConnection in Connections) 
            {
                try
                {
                    kvpConnection.Value.client.ResetLockTimer();
                }
                catch (EndpointNotFoundException)
                {
                    // Removal waits for the second loop because changing the dictionary while
                    // enumerating it throws.
                    ConnectionsToDelete.Add(kvpConnection.Key);
                }
                
            }
            foreach (string ConnectionToDelete in ConnectionsToDelete)
            {
                Connections.Remove(ConnectionToDelete);
            }
        }

        public static ServerConnectionStatus TryAddConnection(string IP, string ID)
        {
            // Stored even when the IP is already pooled, replacing the ID that GetConnection will
            // use.
            UserID = ID;
            if (!Connections.ContainsKey(IP))
            {
                Connection NewConnection = new Connection(IP);
                if (NewConnection.Connected())
                {
                    // An empty lock status means no user holds the server; only then is it locked
                    // for this ID and pooled.
                    if (NewConnection.client.CheckLockStatus() == "")
                    {
                        NewConnection.client.Lock(ID);
                        Connections.Add(IP, NewConnection);
                        return ServerConnectionStatus.Connected;
                    }
                    else
                    {
                        return ServerConnectionStatus.Locked;
                    }
                }
                else
                {
                    return ServerConnectionStatus.NotFound;    
                }
            }
            else
            {
                // An IP that is already pooled reports Connected without its lock being checked
                // again.
                return ServerConnectionStatus.Connected;
            }
        }
    }
}
