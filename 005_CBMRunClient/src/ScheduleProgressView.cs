// Progress of an auto-scheduled run: the scheduler's status text (one line per server) and its overall progress.
using System;
using System.Windows.Forms;

namespace CBMRunClient
{
    public class ScheduleProgressView : Form
    {
        private AutoScheduler scheduler;
        private TextBox textBoxStatus = new TextBox();
        private ProgressBar progressBarSchedule = new ProgressBar();
        private Timer timerRefresh = new Timer();

        public ScheduleProgressView(AutoScheduler Scheduler)
        {
            scheduler = Scheduler;
            this.Text = "Schedule Progress";
            this.Name = "ScheduleProgressView";
            this.ClientSize = new System.Drawing.Size(620, 330);
            textBoxStatus.Name = "textBoxStatus";
            textBoxStatus.Multiline = true;
            textBoxStatus.ReadOnly = true;
            textBoxStatus.ScrollBars = ScrollBars.Vertical;
            textBoxStatus.Location = new System.Drawing.Point(12, 12);
            textBoxStatus.Size = new System.Drawing.Size(596, 276);
            textBoxStatus.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            progressBarSchedule.Name = "progressBarSchedule";
            progressBarSchedule.Location = new System.Drawing.Point(12, 298);
            progressBarSchedule.Size = new System.Drawing.Size(596, 20);
            progressBarSchedule.Anchor = AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.Controls.Add(textBoxStatus);
            this.Controls.Add(progressBarSchedule);
            timerRefresh.Interval = 500;
            timerRefresh.Tick += new EventHandler(timerRefresh_Tick);
            timerRefresh.Enabled = true;
        }

        private void timerRefresh_Tick(object sender, EventArgs e)
        {
            string status = scheduler.Status;
            if (textBoxStatus.Text != status) textBoxStatus.Text = status;
            progressBarSchedule.Value = scheduler.Progress;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) timerRefresh.Dispose();
            base.Dispose(disposing);
        }
    }
}
