// Progress of a manual run: one box per simulation set (server IP) with its status, progress and each simulation's report.
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace CBMRunClient
{
    public class ProgressView : Form
    {
        private List<SimulationSetThreadPair> pairs;
        private List<Label> statusLabels = new List<Label>();
        private List<Label> subStatusLabels = new List<Label>();
        private List<ProgressBar> progressBars = new List<ProgressBar>();
        private List<ProgressBar> subProgressBars = new List<ProgressBar>();
        private List<ListBox> reportLists = new List<ListBox>();
        private Timer timerRefresh = new Timer();

        public ProgressView(List<SimulationSetThreadPair> Pairs)
        {
            pairs = Pairs;
            this.Text = "Simulation Progress";
            this.Name = "ProgressView";
            this.AutoScroll = true;
            this.ClientSize = new System.Drawing.Size(620, Math.Min(3, Math.Max(1, pairs.Count)) * 216 + 12);
            int y = 12;
            foreach (SimulationSetThreadPair pair in pairs)
            {
                GroupBox box = new GroupBox();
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
                box.Controls.AddRange(new Control[] { status, progress, subStatus, subProgress, reports });
                this.Controls.Add(box);
                statusLabels.Add(status);
                progressBars.Add(progress);
                subStatusLabels.Add(subStatus);
                subProgressBars.Add(subProgress);
                reportLists.Add(reports);
                y += 216;
            }
            timerRefresh.Interval = 500;
            timerRefresh.Tick += new EventHandler(timerRefresh_Tick);
            timerRefresh.Enabled = true;
        }

        private void timerRefresh_Tick(object sender, EventArgs e)
        {
            for (int i = 0; i < pairs.Count; i++)
            {
                SimulationSet set = pairs[i].simulationSet;
                bool running = pairs[i].thread.IsAlive;
                statusLabels[i].Text = running ? set.Status : "Finished";
                progressBars[i].Value = running ? set.Progress : 100;
                subStatusLabels[i].Text = running ? set.SubStatus : "";
                subProgressBars[i].Value = running ? set.SubProgress : 0;
                List<string> lines = new List<string>();
                foreach (SimulationDescription description in set.ListOfDescriptions)
                {
                    SimulationReport report = set.GetSimulationReport(description.ToString());
                    lines.Add(description + ": " + report.Status + (report.Error != null ? " - " + report.Error.Message : ""));
                }
                if (string.Join("\n", lines) != string.Join("\n", GetItems(reportLists[i])))
                {
                    reportLists[i].Items.Clear();
                    reportLists[i].Items.AddRange(lines.ToArray());
                }
            }
        }

        private static List<string> GetItems(ListBox list)
        {
            List<string> items = new List<string>();
            foreach (object item in list.Items) items.Add(item.ToString());
            return items;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) timerRefresh.Dispose();
            base.Dispose(disposing);
        }
    }
}
