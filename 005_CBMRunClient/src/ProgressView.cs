// Progress of a manual run: one box per simulation set (server IP) with its status, progress and each simulation's report.
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace CBMRunClient
{
    /// <summary>
    /// Every 500 ms a pool thread reads each set's status, progress and reports, and the results
    /// are copied to that set's group box on the UI thread.
    /// </summary>
    public class ProgressView : Form
    {
        /// <summary>
        /// Index i in every list below belongs to pairs[i]; the constructor fills all of them in
        /// the same loop, and ReadProgress depends on that.
        /// </summary>
        private List<SimulationSetThreadPair> pairs;
        private List<Label> statusLabels = new List<Label>();
        private List<Label> subStatusLabels = new List<Label>();
        private List<ProgressBar> progressBars = new List<ProgressBar>();
        private List<ProgressBar> subProgressBars = new List<ProgressBar>();
        private List<ListBox> reportLists = new List<ListBox>();
        private Timer timerRefresh = new Timer();
        /// <summary>
        /// Set by a tick and cleared on the UI thread once a read's results are shown, so only one
        /// read runs at a time.
        /// </summary>
        private bool reading;

        public ProgressView(List<SimulationSetThreadPair> Pairs)
        {
            pairs = Pairs;
            this.Text = "Simulation Progress";
            this.Name = "ProgressView";
            this.AutoScroll = true;
            // Height fits between one and three boxes of 216 px plus a 12 px margin, and more
            // boxes scroll. For example, 5 pairs gives min(3, max(1, 5)) = 3, so 3 * 216 + 12 =
            // 660; 0 pairs gives 228.
            this.ClientSize = new System.Drawing.Size(620, Math.Min(3, Math.Max(1, pairs.Count)) * 216 + 12);
            int y = 12;
            foreach (SimulationSetThreadPair pair in pairs)
            {
                GroupBox box = new GroupBox();
                // Each box is labelled with its set's server IP.
                box.Text = "Server " + pair.simulationSet.IP;
                box.Location = new System.Drawing.Point(12, y);
                box.Size = new System.Drawing.Size(590, 204);
                Label status = new Label();
                status.Location = new System.Drawing.Point(10, 20);
                status.Size = new System.Drawing.Size(570, 16);
                ProgressBar progress = new ProgressBar();
                progress.Location = new System.Drawing.Point(10, 38);
                progress.Size = new System.Drawing.Size(570, 18);
                Label subStatus = new Label();
                subStatus.Location = new System.Drawing.Point(10, 62);
                subStatus.Size = new System.Drawing.Size(570, 16);
                ProgressBar subProgress = new ProgressBar();
                subProgress.Location = new System.Drawing.Point(10, 80);
                subProgress.Size = new System.Drawing.Size(570, 18);
                ListBox reports = new ListBox();
                reports.Location = new System.Drawing.Point(10, 106);
                reports.Size = new System.Drawing.Size(570, 88);
                reports.HorizontalScrollbar = true;
                // Children are placed inside the box, so their locations are relative to the box.
                box.Controls.AddRange(new Control[] { status, progress, subStatus, subProgress, reports });
                this.Controls.Add(box);
                statusLabels.Add(status);
                progressBars.Add(progress);
                subStatusLabels.Add(subStatus);
                subProgressBars.Add(subProgress);
                reportLists.Add(reports);
                // 216 is the box height of 204 plus a 12 px gap.
                y += 216;
            }
            timerRefresh.Interval = 500;
            timerRefresh.Tick += new EventHandler(timerRefresh_Tick);
            timerRefresh.Enabled = true;
        }

        private void timerRefresh_Tick(object sender, EventArgs e)
        {
            // Skips ticks while an earlier read has not yet been shown, so slow servers do not
            // pile up reads.
            if (reading) return;
            reading = true;
            MethodInvoker read = ReadProgress;
            read.BeginInvoke(null, null);
        }

        /// <summary>
        /// Reads the sets on a pool thread (a remote set asks its server) and shows the values on the window's thread.
        /// </summary>
        private void ReadProgress()
        {
            int n = pairs.Count;
            string[] status = new string[n], subStatus = new string[n];
            int[] progress = new int[n], subProgress = new int[n];
            List<string>[] lines = new List<string>[n];
            bool read = false;
            try
            {
                for (int i = 0; i < n; i++)
                {
                    SimulationSet set = pairs[i].simulationSet;
                    // When a set's thread has ended, it shows Finished at 100 without being asked
                    // for status or progress; its reports are still read.
                    bool running = pairs[i].thread.IsAlive;
                    status[i] = running ? set.Status : "Finished";
                    progress[i] = running ? set.Progress : 100;
                    subStatus[i] = running ? set.SubStatus : "";
                    subProgress[i] = running ? set.SubProgress : 0;
                    lines[i] = new List<string>();
                    foreach (SimulationDescription description in set.ListOfDescriptions)
                    {
                        // Reports are looked up by the description's ToString text.
                        SimulationReport report = set.GetSimulationReport(description.ToString());
                        // Produces lines such as "name: status - message", with the dash part only
                        // when the report carries an Error.
                        lines[i].Add(description + ": " + report.Status + (report.Error != null ? " - " + report.Error.Message : ""));
                    }
                }
                // Set only after every set was read, so a throw part-way leaves it false.
                read = true;
            }
            finally
            {
                // The finally block runs even when a read throws, so reading is cleared and later
                // ticks try again. The exception itself is not shown in the window. Nothing is
                // posted once the form is disposed.
                if (!IsDisposed) BeginInvoke(new MethodInvoker(delegate
                {
                    // With read false the loop does not run, so partly filled arrays are never
                    // shown.
                    for (int i = 0; read && i < n; i++)
                    {
                        statusLabels[i].Text = status[i];
                        // ProgressBar keeps its default 0 to 100 range, and a value outside it
                        // makes the setter throw.
                        progressBars[i].Value = progress[i];
                        subStatusLabels[i].Text = subStatus[i];
                        subProgressBars[i].Value = subProgress[i];
                        // The list is replaced only when its joined text has changed, so an
                        // unchanged list keeps its selection and scroll position.
                        if (string.Join("\n", lines[i]) != string.Join("\n", GetItems(reportLists[i])))
                        {
                            reportLists[i].Items.Clear();
                            reportLists[i].Items.AddRange(lines[i].ToArray());
                        }
                    }
                    reading = false;
                }));
            }
        }

        private static List<string> GetItems(ListBox list)
        {
            List<string> items = new List<string>();
            // Items are compared as text, the same way they were added.
            foreach (object item in list.Items) items.Add(item.ToString());
            return items;
        }

        protected override void Dispose(bool disposing)
        {
            // Disposing the timer stops its ticks once the form goes away.
            if (disposing) timerRefresh.Dispose();
            base.Dispose(disposing);
        }
    }
}
