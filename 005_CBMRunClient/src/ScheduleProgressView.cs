// Progress of an auto-scheduled run: the scheduler's status text (one line per server) and its overall progress.
using System;
using System.Windows.Forms;

namespace CBMRunClient
{
    /// <summary>
    /// Every 500 ms a pool thread reads the scheduler's Status and Progress, and the UI thread
    /// shows them in a text box and a progress bar.
    /// </summary>
    public class ScheduleProgressView : Form
    {
        private AutoScheduler scheduler;
        private TextBox textBoxStatus = new TextBox();
        private ProgressBar progressBarSchedule = new ProgressBar();
        private Timer timerRefresh = new Timer();
        /// <summary>
        /// Prevents a new read from starting until the previous one's results have been applied on
        /// the UI thread.
        /// </summary>
        private bool reading;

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
            // Ticks every 500 ms, the same polling rate as ProgressView.
            timerRefresh.Interval = 500;
            timerRefresh.Tick += new EventHandler(timerRefresh_Tick);
            timerRefresh.Enabled = true;
        }

        private void timerRefresh_Tick(object sender, EventArgs e)
        {
            // Skips the tick while a read is still pending.
            if (reading) return;
            reading = true;
            MethodInvoker read = ReadProgress;
            read.BeginInvoke(null, null);
        }

        /// <summary>
        /// Reads the scheduler on a pool thread (it asks each server) and shows it on the window's thread.
        /// </summary>
        private void ReadProgress()
        {
            // Stays null when Status throws, and the UI delegate then leaves both controls
            // unchanged.
            string status = null;
            int progress = 0;
            try
            {
                status = scheduler.Status;
                // If Status succeeds but Progress throws, status is non-null and the bar is set to
                // 0.
                progress = scheduler.Progress;
            }
            finally
            {
                // The finally block always posts the delegate, unless the form is disposed, so
                // reading is cleared even after a failed read.
                if (!IsDisposed) BeginInvoke(new MethodInvoker(delegate
                {
                    // Replaces the text only when it changed, so the caret and scroll position are
                    // not reset on every tick.
                    if (status != null && textBoxStatus.Text != status) textBoxStatus.Text = status;
                    // The bar uses the default 0 to 100 range, and a Progress value outside it
                    // makes the setter throw.
                    if (status != null) progressBarSchedule.Value = progress;
                    reading = false;
                }));
            }
        }

        protected override void Dispose(bool disposing)
        {
            // Disposing the timer stops polling when the form is disposed.
            if (disposing) timerRefresh.Dispose();
            base.Dispose(disposing);
        }
    }
}
