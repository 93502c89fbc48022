using System;
using System.IO;
using System.Collections;
using System.Collections.Generic;
using System.ServiceModel;
using System.Threading;
using System.Windows.Forms;

namespace CBMRunClient
{
    /// <summary>
    /// Thread Safe
    /// </summary>
    public class AutoScheduler : IDisposable
    {
        private Thread ScheduleThread;
        private Dictionary<string, AutoScheduledThread> ExecutionThreads = new Dictionary<string, AutoScheduledThread>();
        private Queue<SimulationDescription> SimulationQueue = new Queue<SimulationDescription>();
        private Dictionary<string, LogFile> LogFiles = new Dictionary<string,LogFile>();

        private Object SimulationDescriptionQueueLock = new Object();
        private Object ExecutionThreadCollectionLock = new Object();

        private int TotalTasks;
        private int RunsProcessed = 0;

        private List<string> IPs = new List<string>();

        public AutoScheduler(List<SimulationDescription> SimulationDescriptions)
        {
            // The schedule thread is created here and started only by Run.
            ScheduleThread = new Thread(new ThreadStart(Schedule));

            //Add the processes to the queue
            TotalTasks = SimulationDescriptions.Count;
            foreach (SimulationDescription sd in SimulationDescriptions)
            {
                SimulationQueue.Enqueue(sd);
            }

            //Turn ConnectionPool into AutoScheduledThreads
            foreach(string ip in ConnectionPool.IPs)
            {
                // Each remote address gets one worker thread and its own log file, named with a
                // timestamp and the address; local loopback is excluded. The hh format is a
                // 12-hour clock, so two runs started 12 hours apart on the same day produce the
                // same log name.
                if (ip != "127.0.0.1")
                {
                    lock (ExecutionThreadCollectionLock)
                    {
                        string dt = string.Format("{0:yyyyMMdd_hh.mm.ss}", System.DateTime.Now);
                        LogFile lf = new LogFile(Path.Combine(Global.Options.StartupPath, "Log_" + dt + "_" + ip + ".txt"));
                        LogFiles.Add(ip, lf);
                        AutoScheduledThread ast = new AutoScheduledThread(ip, this, new ClientConnection(ConnectionPool.GetConnection(ip)), LogFiles[ip]);
                        ExecutionThreads.Add(ip, ast);
                        IPs.Add(ip);
                    }
                }
            }
        }

        #region STATUS
        public string Status
        {
            get
            {
                System.Text.StringBuilder str = new System.Text.StringBuilder();
                // This reads the queue and the counter without locks, so the result can be briefly
                // stale.
                if (SimulationQueue.Count == 0 && RunsProcessed == TotalTasks)
                {
                    str.AppendLine("All tasks complete");
                }
                else
                {
                    lock (ExecutionThreadCollectionLock)
                    {
                        str.Append(
                            "Currently processing " + ExecutionThreads.Count + " simulations. " + 
                            "Total processed so far: " + RunsProcessed + " of " + TotalTasks).AppendLine().AppendLine();
                        foreach (KeyValuePair<string, AutoScheduledThread> pair in ExecutionThreads)
                        {
                            str.AppendLine(pair.Key + " - " + pair.Value.Status).AppendLine();
                        }
                    }
                }
                return str.ToString();
            }
        }

        public int Progress
        {
            get 
            {
                if (this.SimulationQueue.Count == 0 && this.RunsProcessed == this.TotalTasks)
                    return 100;
                if (this.TotalTasks == 0) //So that it doesn't try to divide by zero. This wont happen in production, but it can during developement.
                    return 0;
                double x = ((this.RunsProcessed * 100.0D) / this.TotalTasks);
                if (x < 0) //Unlikely to happen. But here so that the program still works during development.
                    return 0;
                if (x > 100) //Unlikely to happen. But here so that the program still works during development.
                    return 100;
                return Convert.ToInt32(x);
            }
        }

        #endregion

        public void Run()
        {
            ScheduleThread.Start();
        }

        /// <summary>
        /// Polls every 100 ms. Each finished worker that had taken a simulation adds one to
        /// RunsProcessed, then a fresh worker is started for that address, and a new worker pulls
        /// work through GetNext. Once the queue is empty, the runs still in flight are counted as
        /// they finish.
        /// </summary>
        public void Schedule()
        {
            while (true)
            {
                //Start a recovery thread for every dead process
                foreach (string ip in IPs)
                {
                    lock (ExecutionThreadCollectionLock)
                    {
                        AutoScheduledThread Process = ExecutionThreads[ip];
                        if (!Process.IsAlive)
                        {
                            // A worker that took no simulation is replaced without being counted.
                            if (Process.HasBeenStarted)
                                RunsProcessed++;
                            Process = new AutoScheduledThread(ip, this, new ClientConnection(ConnectionPool.GetConnection(ip)), LogFiles[ip]);
                            ExecutionThreads[ip] = Process;
                            Process.Start();
                        }
                    }
                }
                lock (SimulationDescriptionQueueLock)
                {
                    if (SimulationQueue.Count == 0)
                    {
                        break;
                    }
                }
                System.Threading.Thread.Sleep(100);
            }
            foreach (string ip in IPs)
            {
                while (ExecutionThreads[ip].IsAlive)
                {
                    System.Threading.Thread.Sleep(100);
                }
                if (ExecutionThreads[ip].HasBeenStarted)
                    RunsProcessed++;
            }
        }

        /// <summary>
        /// Returns null when the queue is empty; workers must treat null as no more work.
        /// </summary>
        public SimulationDescription GetNext()
        {
            lock (SimulationDescriptionQueueLock)
            {
                if (SimulationQueue.Count == 0)
                {
                    return null;
                }
                SimulationDescription sdToSend = SimulationQueue.Dequeue();
                return sdToSend;
            }
        }

        #region DISPOSE
        /// <summary>
        /// Stops the schedule loop first, so it starts no new worker for the ones aborted here,
        /// then aborts the live worker threads; the processes they started are not killed here.
        /// </summary>
        public void Dispose()
        {
            if (ScheduleThread.IsAlive)
            {
                ScheduleThread.Abort();
                ScheduleThread.Join();
            }
            foreach (string ip in IPs)
            {
                lock (ExecutionThreadCollectionLock)
                {
                    AutoScheduledThread Process = ExecutionThreads[ip];
                    if (Process.IsAlive)
                    {
                        Process.Abort();
                    }
                }
            }
        }
        #endregion
    }
}
