/*
 * Lets the user map simulations to hosts by hand or choose autoscheduling. A search first probes
 * every IPv4 address between two typed bounds on a background thread, then fills both host lists
 * from ConnectionPool.IPs. UpdateSimulations must be called to load the simulations from a
 * SimulationManager. The static Mapping keeps each simulation's host across form instances and
 * drives which host is selected and how each simulation row is coloured. Done stores the radio
 * choice in UseAutoScheduling for the caller to read after the form closes.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.Reflection;

namespace CBMRunClient
{
    public partial class FormServerConfig : Form
    {
        public bool UseAutoScheduling { get; private set; }

        public Dictionary<string, SimulationDescription> descriptions = new Dictionary<string, SimulationDescription>();
        
        /// <summary>
        /// Keyed by the simulation's ToString text and holding an IP string. Being static, it is
        /// shared by every instance of this form and outlives each one.
        /// </summary>
        private static Dictionary<string, String> Mapping = new Dictionary<string, String>();

        public FormServerConfig() 
        {
            InitializeComponent();

            // OwnerDrawVariable makes the list box raise MeasureItem for each row and leave all
            // painting to DrawItem.
            listBoxSimulations.DrawMode = DrawMode.OwnerDrawVariable;

            listBoxSimulations.DrawItem += new DrawItemEventHandler(lbSimulations_DrawItem);
            listBoxSimulations.MeasureItem += new MeasureItemEventHandler(lbSimulations_MeasureItem);

         
        }

        public void UpdateSimulations(SimulationManager manager)
        {
            this.manager = manager;

            listBoxSimulations.Items.Clear();

            descriptions.Clear();    
            foreach (SimulationDescription desc in manager.AvailableSimulations)
            {
                // Only descriptions with Run set are listed. Both branches below overwrite any
                // stored mapping with the description's current ExecutionIP.
                if (desc.Run)
                {
                    listBoxSimulations.Items.Add(desc.ToString());

                    if (!Mapping.ContainsKey(desc.ToString()))
                        {
                  descriptions.Add(desc.ToString(), desc);
                        Mapping.Add(desc.ToString(), desc.ExecutionIP);  
                        }
                    else
                {
                 descriptions.Add(desc.ToString(), desc);
                        Mapping[desc.ToString()] = desc.ExecutionIP;
                }
                }
            }
            // Repaints so the row colours reflect the new mappings.
            listBoxSimulations.Invalidate();
        }

        private void listBoxSimulations_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (listBoxSimulations.SelectedItem == null)
            {
                listBoxHosts.SelectedItem = null;
                return;
            }

            // With multi-extended selection, SelectedItem is only the first selected simulation,
            // so only its host is shown.
            string SimoSelection = listBoxSimulations.SelectedItem.ToString();  

            if (Mapping.ContainsKey(SimoSelection))
            {

                string ExecutionIPSelection = Mapping[SimoSelection];
              
                if (listBoxHosts.Items.Contains(ExecutionIPSelection))
                {
                    listBoxHosts.SetSelected(listBoxHosts.Items.IndexOf(ExecutionIPSelection), true);
                    return;
                }
                
                
            }

            // Clears the host selection when the simulation has no mapping or its host was not
            // found by the last search.
            listBoxHosts.SelectedItem = null;
        }   

        /// <summary>
        /// Runs as the async callback on the worker thread, so UI updates are marshalled with
        /// Invoke. The exceptions are swallowed for the case where the form has been closed or its
        /// handle is gone before the search ends.
        /// </summary>
        public void SearchFinished(IAsyncResult v)
        {
            try
            {
            this.Invoke(new MethodInvoker(delegate() { 
            listBoxHosts.DataSource = ConnectionPool.IPs;
            listBoxAutoScheduleHosts.DataSource = ConnectionPool.IPs;
            progressBarSearch.Value = 0;
            // Host availability changed, so rows are repainted with the new highlighting.
            listBoxSimulations.Invalidate();   
            }));
            }
            catch (ObjectDisposedException) { }
            catch (InvalidOperationException) { }

        }

        private void buttonSearchHosts_Click_1(object sender, EventArgs e)
        {
            // Previous results are discarded before any validation, so even an invalid range
            // empties the pool.
            ConnectionPool.Clear();
            int lower, upper;
            try
            {
                lower = ConvertIPStringToInt(textBoxLowerHostBound.Text);
                upper = ConvertIPStringToInt(textBoxUpperHostBound.Text);
            }
            catch (FormatException) { MessageBox.Show("Invalid IP ranges"); return; }
            catch (OverflowException) { MessageBox.Show("Invalid IP ranges"); return; }
            catch (ArgumentException) { MessageBox.Show("Invalid IP ranges"); return; }
            
            if (lower <= upper)
            {
                List<string> toCheck = new List<string>();
                for (int i = lower; i <= upper; i++)
                {
                    String converted = ConvertIPIntToString(i);
                    toCheck.Add(converted);
                }

                ConnectionCheck check = CheckConnection;
                // Delegate BeginInvoke runs CheckConnection on a thread-pool thread, keeping the
                // UI responsive, and calls SearchFinished when it returns.
                check.BeginInvoke(toCheck, System.Environment.MachineName, SearchFinished, null);   
            }
            else
            {
                MessageBox.Show("Invalid IP ranges");
            }
        }

        private int ConvertIPStringToInt(String IP)
        {
            String[] splittetInput = IP.Trim().Split('.');
            int converted = 0;
            int add = 3;
            if (splittetInput.Length == 4)
            {

                foreach (String s in splittetInput)
                {
                    converted = converted | (System.Convert.ToByte(s) << add * 8);
                    add--;
                }

            }
            else
            {
                // Anything other than exactly four dot-separated parts is rejected here, and the
                // click handler reports it.
                throw new ArgumentException();
            }

            return converted;
        }

        private String ConvertIPIntToString(int IP)
        {
            String converted = "";

            for (int i = 3; i >= 0; i--)
            {
                // Extracts the octets from the most significant one down, so 167772165 becomes
                // "10.0.0.5." before the trailing dot is removed.
                converted = converted + ((IP >> i * 8) & 255) + ".";
            }

            converted = converted.Substring(0, converted.Length - 1);
            return converted;
        }

        private delegate void ConnectionCheck(List<String> IP, String ID);

        private void CheckConnection(List<String> IPs, String ID)
        {
            MethodInvoker invokeMethodUpdateProgressBar = null;
            for (int i = 0; i < IPs.Count; i++)
            {
                // The delegate is built once but captures the loop variable i, so every Invoke
                // reads the current index. With 15 addresses and i = 3 it sets 3 * 100 / 15 = 20.
                if (invokeMethodUpdateProgressBar == null)
                        invokeMethodUpdateProgressBar = () => { progressBarSearch.Value = System.Convert.ToInt32((((double)i) * 100) / IPs.Count); };
                // Invoke blocks until the UI thread has updated the bar, and only then is the
                // address probed.
                this.Invoke(invokeMethodUpdateProgressBar);
                    ConnectionPool.TryAddConnection(IPs[i],ID);
            }

        }

        private void lbSimulations_MeasureItem(object sender, MeasureItemEventArgs e)
        {
            string txt = null;
            SizeF sizef = new SizeF();

            txt = "ITEMZ #" + e.Index;

            // Only the height is used: a one-line string in the form font gives each row a single
            // line of height.
            sizef = e.Graphics.MeasureString(txt, this.Font);

            e.ItemHeight = (int)sizef.Height;
        }

        private void lbSimulations_DrawItem(object sender, DrawItemEventArgs e)
        {

            // Nothing is drawn when the list is empty.
            if (listBoxSimulations.Items.Count < 1)
            {
                return;
            }

            Brush br = null;
            bool sel = false;


            string item = listBoxSimulations.Items[e.Index].ToString();

            string simoString = item;
           bool executedAtSelectedHost = false;

            //draw default background
            e.DrawBackground();

            if ((e.State & DrawItemState.Selected) == DrawItemState.Selected)
            {
                sel = true;
            }
            else
            {
                 sel = false;
            }

            string executeIP = "";

            if (Mapping.ContainsKey(item))
            {
                executeIP = Mapping[item];
            }

            // A row counts as mapped only if its stored host also appears in the current host
            // list.
            if ((executeIP != "") && (listBoxHosts.Items.Contains(executeIP)))
            {
                executedAtSelectedHost = true;
            }

            // The four cases are: selected and mapped draws black, selected and unmapped draws the
            // highlight colour, unselected and mapped draws light gray, and unselected and
            // unmapped draws white.
            if (sel)
            {
                if (executedAtSelectedHost)
                {
                    br = new SolidBrush(Color.Black);
                }
                else
                {
                    br = new SolidBrush(SystemColors.Highlight);
                }
            }
            else
            {
                if (executedAtSelectedHost)
                {
                    br = new SolidBrush(Color.LightGray);
                }
                else
                {
                    br = new SolidBrush(Color.White);
                }
            }

            e.Graphics.FillRectangle(br, e.Bounds);

            // Text is drawn white on selected rows and black on the others.
            if (sel)
            {
             e.Graphics.DrawString(simoString, this.Font, Brushes.White, (float)e.Bounds.X, (float)e.Bounds.Y);
            }
            else
            {
                e.Graphics.DrawString(simoString, this.Font, Brushes.Black, (float)e.Bounds.X, (float)e.Bounds.Y);
            }
            
            e.DrawFocusRectangle();
        }

        private void buttonDone_Click(object sender, EventArgs e)
        {
            // Captured before closing so the caller can read it once the form is gone.
            UseAutoScheduling = radioButtonAutoSchedule.Checked;
            this.Close();
        }

        private void buttonMap_Click(object sender, EventArgs e)
        {
              if (listBoxHosts.SelectedItem != null)
            {
            String SelectedHost = (String)listBoxHosts.SelectedItem;
            // Every selected simulation gets the chosen host, both on its description object and
            // in the static Mapping. Nothing happens if no host is selected.
            foreach (String sim in listBoxSimulations.SelectedItems)
            {
                descriptions[sim].ExecutionIP = SelectedHost;
                if (Mapping.ContainsKey(sim))
                {
                    Mapping[sim] = SelectedHost;
                }
                else
                {
                    Mapping.Add(sim, SelectedHost);
                }
            }
            }
        }

        /// <summary>
        /// Wired only to the autoschedule radio button. Because checking either button unchecks the
        /// other, this also runs when manual scheduling is chosen, so exactly one group box is
        /// enabled at a time.
        /// </summary>
        private void radioButton2_CheckedChanged(object sender, EventArgs e)
        {
           this.groupBoxServiceMapping.Enabled = !this.radioButtonAutoSchedule.Checked;
           this.groupBoxAutoSchedule.Enabled = this.radioButtonAutoSchedule.Checked;
        }
    }
}
