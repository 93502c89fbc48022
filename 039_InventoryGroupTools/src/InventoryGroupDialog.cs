/*
 * Lets the user choose how to split the in-memory inventory table into groups by age ranges, area
 * ranges, land class and classifier values, shows the largest possible group count, and then
 * writes the resulting groups and their record lookups to the database. UI event handlers update
 * the partition fields and call CalculateGroupTotal to refresh the preview. OK starts a worker
 * thread that runs PartitionInventory, a chain of passes in which each pass takes the previous
 * pass's dictionary of group label to rows and splits it further. The worker then asks for
 * confirmation and inserts one group row per label plus one lookup row per record. The worker
 * writes TotalTasks, CurrentTaskNum and TaskName, and timer1_Tick reads them on the UI thread to
 * drive the progress bar.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using Global;

namespace InventoryGroupTools
{
    public partial class InventoryGroupDialog : Form
    {
        /// <summary>
        /// Maps each group label to its rows; PartitionInventory fills it on the worker thread, so
        /// it stays null until OK has been pressed.
        /// </summary>
        public Dictionary<string, List<DataRow>> GroupedInventoryRecords { get; private set; }
        public string GroupName { get { return TextBoxGroupName.Text; } }
        public string Description { get { return TextBoxGroupDescription.Text; } }
        /// <summary>
        /// IDs given to the groups written in the last run, in the same order as
        /// GroupedInventoryRecords is enumerated; filled before the dialog closes with
        /// DialogResult.OK.
        /// </summary>
        public List<int> NewInventoryGroupIDs { get; private set; }

        /// <summary>
        /// Progress state shared with the timer: a value above 0 means work is running and the
        /// percent is CurrentTaskNum over TotalTasks; 0 or less makes the next tick show "Done" and
        /// stop the timer.
        /// </summary>
        private int TotalTasks = -1;
        private int CurrentTaskNum;
        private string TaskName = "";

        /// <summary>
        /// Each list starts with one default range, so its count is 1, which the partition passes
        /// treat as "no split" and CalculateGroupTotal counts as a factor of 1.
        /// </summary>
        private List<RangePartition.Range> AreaRanges = new List<RangePartition.Range>() { new RangePartition.Range() };
        private List<RangePartition.Range> AgeRanges = new List<RangePartition.Range>() { new RangePartition.Range() };
        /// <summary>
        /// IDs of the checked classifiers, in the order they were checked; UnfccIDPartitions holds
        /// every land class ID from the table while the land class box is checked.
        /// </summary>
        private List<int> ClassifierIDPartitions = new List<int>();
        private List<int> UnfccIDPartitions = new List<int>();

        /// <summary>
        /// Product of the distinct value counts of the checked classifiers, or 1 when none are
        /// checked.
        /// </summary>
        private int ClassifierProduct = 1;

        private bool ForceNameAndDescription;
        private List<int> ExcludedLandClasses;

        /// <summary>
        /// Display name to classifier ID; Dictionary.Add throws if two classifier rows share a
        /// name.
        /// </summary>
        Dictionary<string, int> ClassfierNameToID = new Dictionary<string, int>();

        private System.Threading.Thread writeGroupThread;

        /// <summary>
        /// ExcludedLandClasses is enumerated here and later used with Contains, so it must not be
        /// null.
        /// </summary>
        public InventoryGroupDialog(bool ForceNameAndDescription, string DefaultName, string DefaultDescription, List<int> ExcludedLandClasses)
        {
            InitializeComponent();

            rangePartitionAges.VariableName = "Age";
            rangePartitionAreas.VariableName = "Area";

            this.ForceNameAndDescription = ForceNameAndDescription;
            this.ExcludedLandClasses = ExcludedLandClasses;

            // Builds "a, b, c, " and then strips the trailing ", "; for example [4, 7] gives "4,
            // 7, " and then "4, 7".
            string ExclusionString = "";
            foreach (int LandClass in ExcludedLandClasses)
            {
                ExclusionString += LandClass + ", ";
            }

            if (ExclusionString.Length > 0)
                this.textBoxExcludedLandclasses.Text = ExclusionString.Remove((ExclusionString.Length - 2), 2);


            // When not forced, name and description stay hidden and OK neither validates them nor
            // re-reads the exclusion textbox, so the list passed in here is used as given.
            if (!ForceNameAndDescription)
            {
                TextBoxGroupDescription.Visible = false;
                TextBoxGroupName.Visible = false;
            }
            else
            {
                TextBoxGroupDescription.Text = DefaultDescription;
                TextBoxGroupName.Text = DefaultName;
            }

            // The item text is the Name value, and ItemCheck casts it back to string to look up
            // the ID.
            foreach (DataRow ClassifierRow in GeneratedDataset.ClassifiersForm.Table.Rows)
            {
                checkedListBoxClassifiers.Items.Add(ClassifierRow["Name"]);
                ClassfierNameToID.Add(ClassifierRow["Name"].ToString(), Convert.ToInt32(ClassifierRow["ClassifierID"]));
            }

            rangePartitionAreas.ExpressionChangedEvent += new RangePartition.ExpressionChangedEventHandler(rangePartitionAreas_ExpressionChangedEvent);
            rangePartitionAges.ExpressionChangedEvent += new RangePartition.ExpressionChangedEventHandler(rangePartitionAges_ExpressionChangedEvent);
        }

        /// <summary>
        /// The designer sets DialogResult.Cancel on this button, so the form closes anyway; this
        /// handler also aborts the worker thread if it is still running.
        /// </summary>
        private void buttonCancel_Click(object sender, EventArgs e)
        {
            if (writeGroupThread != null)
            {
                if (writeGroupThread.IsAlive)
                    writeGroupThread.Abort();
            }
        }

        /// <summary>
        /// Each edit of the area expression replaces the ranges and refreshes the preview count.
        /// </summary>
        void rangePartitionAreas_ExpressionChangedEvent(object sender, RangePartition.ExpressionChangedEventArgs e)
        {
            this.AreaRanges = e.Ranges;
            this.CalculateGroupTotal();
        }

        void rangePartitionAges_ExpressionChangedEvent(object sender, RangePartition.ExpressionChangedEventArgs e)
        {
            this.AgeRanges = e.Ranges;
            this.CalculateGroupTotal();
        }

        /// <summary>
        /// The list is cleared first so that unchecking leaves it empty, which CalculateGroupTotal
        /// counts as a factor of 1.
        /// </summary>
        private void checkBoxbyLandClass_CheckedChanged(object sender, EventArgs e)
        {
            this.UnfccIDPartitions.Clear();

            if (checkBoxbyLandClass.Checked)
            {
                DataTable UnfccIDs = ArchiveIndexDataset.Utilities.ExecuteQuery("SELECT * FROM tblUNFCCCLandClass");
                foreach (DataRow UnfccIDRow in UnfccIDs.Rows)
                {
                    this.UnfccIDPartitions.Add(Convert.ToInt32(UnfccIDRow["UNFCCCLandClassID"]));
                }
            }
            CalculateGroupTotal();
        }

        private void checkedListBoxClassifiers_ItemCheck(object sender, ItemCheckEventArgs e)
        {
            // ItemCheck is raised before the check state changes, so the code reads the new state
            // from e.NewValue rather than from the control.
            string ClassifierName = (string)checkedListBoxClassifiers.Items[e.Index];

            if (e.NewValue == CheckState.Checked)
            {
                ClassifierIDPartitions.Add(ClassfierNameToID[ClassifierName]);
            }
            else
            {
                ClassifierIDPartitions.Remove(ClassfierNameToID[ClassifierName]);
            }

            // Both branches give the same result as plain multiplication; for example, classifiers
            // with 3 and 4 distinct values give 12.
            ClassifierProduct = 1;
            foreach (int ClassifierID in ClassifierIDPartitions)
            {
                int UniqueCount = GeneratedDataset.ClassifierValuesForm.Table.Select("ClassifierID = " + ClassifierID).Length;
                if (ClassifierProduct == 1)
                {
                    ClassifierProduct = UniqueCount;
                }
                else
                {
                    ClassifierProduct *= UniqueCount;
                }
            }
            CalculateGroupTotal();
        }

        private void buttonOK_Click(object sender, EventArgs e)
        {
            if (ForceNameAndDescription)
            {
                if (TextBoxGroupDescription.Text.Trim() != "" && TextBoxGroupName.Text.Trim() != "")
                {
                    this.buttonOK.Enabled = false;
                    // The exclusion textbox is re-parsed only in this forced mode, so edits to it
                    // take effect only here.
                    this.ExcludedLandClasses = ParseExcludedLandClasses();
                    writeGroupThread = new System.Threading.Thread(WriteGroupsThreadStart);
                    writeGroupThread.Start();

                    // The timer polls the shared progress fields on the UI thread while the worker
                    // runs.
                    this.timer1.Start();
                }
                else
                {
                    MessageBox.Show("Name and Description textboxes must be filled in");
                }
            }
            else
            {
                this.buttonOK.Enabled = false;
                writeGroupThread = new System.Threading.Thread(WriteGroupsThreadStart);
                writeGroupThread.Start();

                this.timer1.Start();
            }
        }


        
        private void timer1_Tick(object sender, EventArgs e)
        {
            // Example: CurrentTaskNum 250 of TotalTasks 1000 gives 25, which is assigned to the
            // bar; values above 100 are not assigned.
            if (TotalTasks > 0)
            {
                int PercentComplete = Convert.ToInt32((double)(CurrentTaskNum * 100) / TotalTasks);
                this.labelMessage.Text = this.TaskName;
                if (PercentComplete <= 100)
                {
                    this.progressBar1.Value = PercentComplete;
                }
            }
            else
            {
                this.labelMessage.Text = "Done";
                this.progressBar1.Value = 0;
                this.timer1.Stop();
            }
        }
        
        /// <summary>
        /// Runs on the worker thread, in order: partition, count records, confirm, insert, then
        /// switch back to the UI thread through Invoke to close the dialog.
        /// </summary>
        private void WriteGroupsThreadStart()
        {
            this.TaskName = "Partitioning Inventory";
            this.PartitionInventory();
            this.NewInventoryGroupIDs = new List<int>();

            // Counts every row once per group it sits in; a row that matches several age or area
            // ranges is counted several times.
            this.TotalTasks = 0;
            foreach (KeyValuePair<string, List<DataRow>> GroupRecordsPair in this.GroupedInventoryRecords)
            {
                TotalTasks += GroupRecordsPair.Value.Count;
            }

            // The confirmation text comes from a string resource formatted with the number of
            // groups about to be created.
            if (MessageBox.Show(string.Format(StringUtilities.GetStringResource("InventoryGroupToolsCreate"), GroupedInventoryRecords.Count), "Info", MessageBoxButtons.YesNo) != DialogResult.Yes)
            {
                // Declining resets progress through Invoke so the next tick shows "Done", and OK
                // is enabled again; GroupedInventoryRecords keeps the computed partition.
                this.Invoke(new MethodInvoker(delegate()
                {
                    this.TotalTasks = 0;
                    this.TaskName = "";
                    buttonOK.Enabled = true;
                }));
                return;
            }

            CurrentTaskNum = 0;
            
            InventoryGroupTools.DBConnector.DBConnectorTool DBConnector = new InventoryGroupTools.DBConnector.DBConnectorTool();
            DBConnector.OpenConnection(GeneratedDataset.Utilities.GlobalInputDbDataSource);

            // New IDs start one above the highest InventoryGroupID in the loaded table (at 1 when it
            // is empty). They then increase by one per group in dictionary order.
            object MaxGroupId = GeneratedDataset.InventoryGroupForm.Table.Compute("MAX(InventoryGroupID)", "");
            int GroupId = (MaxGroupId == DBNull.Value ? 0 : Convert.ToInt32(MaxGroupId)) + 1;

            foreach (KeyValuePair<string, List<DataRow>> GroupRecordsPair in GroupedInventoryRecords)
            {
                TaskName = "Writing inventory group \"" + GroupRecordsPair.Key + "\". " + GroupRecordsPair.Value.Count + " records.";

                // A blank label remains only when no pass split the data and the single "" key
                // from PartitionInventory survives; that group is stored under the name "All
                // Inventory".
                if (GroupRecordsPair.Key.Trim() == "")
                {
                    DBConnector.InsertToTblInventoryGroup(GroupId, "All Inventory");
                }
                else
                {
                    DBConnector.InsertToTblInventoryGroup(GroupId, GroupRecordsPair.Key);
                }

                foreach (DataRow InventoryRow in GroupRecordsPair.Value)
                {
                    DBConnector.InsertToTblInventoryGroupLookup(GroupId, Convert.ToInt32(InventoryRow["InventoryID"]));
                    // Each inserted lookup advances the counter that timer1_Tick turns into a
                    // percentage.
                    CurrentTaskNum++;
                }
                this.NewInventoryGroupIDs.Add(GroupId);
                GroupId++;
            }


            // Setting -1 makes the next tick show "Done" and stop the timer.
            TotalTasks = -1;
            TaskName = "";

            // Runs on the UI thread because it touches controls and closes the form;
            // DialogResult.OK lets the caller read NewInventoryGroupIDs and
            // GroupedInventoryRecords.
            this.Invoke(new MethodInvoker(delegate()
            {
                GeneratedDataset.InventoryGroupLookupForm.DisposeFrm();
                GeneratedDataset.InventoryGroupForm.DisposeFrm();

                buttonOK.Enabled = true;
                DialogResult = DialogResult.OK;
                Close();

            }));
        }

        /// <summary>
        /// Splits on commas and drops empty tokens; each token that fails to parse is reported in
        /// its own message box and skipped, and the rest are kept. Example: "3, x,5" gives [3, 5]
        /// and one message.
        /// </summary>
        private List<int> ParseExcludedLandClasses()
        {
            if (this.textBoxExcludedLandclasses.Text.Trim() == "")
                return new List<int>();

            List<int> ExcludedLandClasses = new List<int>();
            string[] tokens = this.textBoxExcludedLandclasses.Text.Split(new char[] { ',' }, StringSplitOptions.RemoveEmptyEntries);
            for (int i = 0; i < tokens.Length; i++)
            {
                int LandClass = -1;
                if (int.TryParse(tokens[i].Trim(), out LandClass))
                {
                    ExcludedLandClasses.Add(LandClass);
                }
                else
                {
                    MessageBox.Show("Landclass Exclusions: Unable to parse \"" + tokens[i] + "\" as an integer");
                }
            }
            return ExcludedLandClasses;
        }

        /// <summary>
        /// TotalTasks is set to 5 so the timer shows progress during partitioning. The first pass
        /// puts every row whose land class is not excluded under the single key "", and age, area,
        /// land class and classifier passes follow in that order.
        /// </summary>
        private void PartitionInventory()
        {
            this.TotalTasks = 5;
            this.CurrentTaskNum = 0;

            Dictionary<string, List<DataRow>> FirstPass = new Dictionary<string, List<DataRow>>();
            FirstPass.Add("", new List<DataRow>());

            foreach (DataRow InventoryRecord in GeneratedDataset.InventoryForm.Table.Rows)
            {
                int LandClass = Convert.ToInt32(InventoryRecord["LandClass"]);
                if (!this.ExcludedLandClasses.Contains(LandClass))
                {
                    FirstPass[""].Add(InventoryRecord);
                }
            }
            this.CurrentTaskNum++;

            Dictionary<string, List<DataRow>> SecondPass = PartitionByAge(FirstPass);
            // Each intermediate dictionary is released once the next pass has been built from it.
            FirstPass = null;
            this.CurrentTaskNum = 1;

            Dictionary<string, List<DataRow>> ThirdPass = PartitionByArea(SecondPass);
            SecondPass = null;
            this.CurrentTaskNum = 2;

            Dictionary<string, List<DataRow>> FourthPass = PartitionByLandClass(ThirdPass);
            ThirdPass = null;
            this.CurrentTaskNum = 3;

            this.GroupedInventoryRecords = PartitionByClassifierValues(FourthPass);

        }
        /// <summary>
        /// Multiplies the number of options in each dimension; for example, 3 area ranges, 2 age
        /// ranges, classifier product 12 and land class off give 3*2*12*1 = 72. Passes create only
        /// the keys that some row falls into, so the real count can be lower.
        /// </summary>
        private int CalculateGroupTotal()
        {
            int AreaProduct = 1;
            if (AreaRanges != null)
                AreaProduct = AreaRanges.Count;

            int AgeProduct = 1;
            if (AgeRanges != null)
                AgeProduct = AgeRanges.Count;

            int ClassifierProduct = this.ClassifierProduct;

            // An empty list, from the land class box being unchecked, counts as 1 rather than 0.
            int UnfccProduct = 1;
            if (UnfccIDPartitions != null)
            {
                UnfccProduct = UnfccIDPartitions.Count;
                if (UnfccProduct == 0)
                    UnfccProduct = 1;
            }


            int SubTotal = AreaProduct * AgeProduct * ClassifierProduct * UnfccProduct;

            this.labelMessage.Text = "Maximum total groups " + SubTotal;

            return SubTotal;
        }

        /// <summary>
        /// One range is the default and means no age split, so the input is returned unchanged.
        /// Keys are built from the range alone, which suits the input here: only the single ""
        /// group from the first pass. A row is added to every range it matches, not just the first.
        /// </summary>
        private Dictionary<string, List<DataRow>> PartitionByAge(Dictionary<string, List<DataRow>> Inventory)
        {
                        // if the age range is not defined default to '*'
            if (this.AgeRanges.Count == 1)
            {
                return Inventory;
            }

            Dictionary<string, List<DataRow>> TimePartitioned = new Dictionary<string, List<DataRow>>();

            this.CurrentTaskNum = 0;
            foreach (KeyValuePair<string, List<DataRow>> GroupingRecordsPair in Inventory)
            {
                foreach (DataRow InventoryRecord in GroupingRecordsPair.Value)
                {
                    int Age = Convert.ToInt32(InventoryRecord["Age"]);
                    foreach (RangePartition.Range AgeRange in this.AgeRanges)
                    {
                        if (AgeRange.EvaluateRange(Age))
                        {
                            string PartitionKey = "(" + AgeRange.LowerBoundString + AgeRange.LowerBoundOperator + " Age " + AgeRange.UpperBoundOperator + AgeRange.UpperBoundString + ")";
                            if (TimePartitioned.ContainsKey(PartitionKey))
                            {
                                TimePartitioned[PartitionKey].Add(InventoryRecord);
                            }
                            else
                            {
                                TimePartitioned.Add(PartitionKey, new List<DataRow>() { InventoryRecord });
                            }
                        }
                    }
                }
            }
            return TimePartitioned;
        }

        /// <summary>
        /// Skipped when only one area range exists. Keys are prefixed with the incoming label, so
        /// area labels follow the age label; a row matching several ranges goes into each of them.
        /// </summary>
        private Dictionary<string, List<DataRow>> PartitionByArea(Dictionary<string, List<DataRow>> Inventory)
        {
            // if the Area range is not defined default to '*'
            if (this.AreaRanges.Count == 1)
            {
                return Inventory;
            }

            Dictionary<string, List<DataRow>> AreaPartitioned = new Dictionary<string, List<DataRow>>();


            double Area = 0;
            foreach (KeyValuePair<string, List<DataRow>> GroupRecordsPair in Inventory)
            {
                foreach (DataRow InventoryRecord in GroupRecordsPair.Value)
                {
                    Area = Convert.ToDouble(InventoryRecord["Area"]);
                    foreach (RangePartition.Range AreaRange in this.AreaRanges)
                    {
                        if (AreaRange.EvaluateRange(Area))
                        {
                            string PartitionKey = GroupRecordsPair.Key + "(" + AreaRange.LowerBoundString + AreaRange.LowerBoundOperator + " Area " + AreaRange.UpperBoundOperator + AreaRange.UpperBoundString + ")";
                            if (AreaPartitioned.ContainsKey(PartitionKey))
                            {
                                AreaPartitioned[PartitionKey].Add(InventoryRecord);
                            }
                            else
                            {
                                AreaPartitioned.Add(PartitionKey, new List<DataRow>() { InventoryRecord });
                            }
                        }
                    }
                }
            }
            return AreaPartitioned;
        }

        /// <summary>
        /// Adds one group per land class value actually found among the rows, which can be fewer
        /// than the number of rows in the land class table used by CalculateGroupTotal.
        /// </summary>
        private Dictionary<string, List<DataRow>> PartitionByLandClass(Dictionary<string, List<DataRow>> Inventory)
        {
            if (!checkBoxbyLandClass.Checked)
            {
                return Inventory;
            }

            Dictionary<string, List<DataRow>> LandClassPartitioned = new Dictionary<string, List<DataRow>>();

            int LandClass = 0;
            foreach (KeyValuePair<string, List<DataRow>> GroupRecordsPair in Inventory)
            {
                foreach (DataRow InventoryRecord in GroupRecordsPair.Value)
                {
                    LandClass = Convert.ToInt32(InventoryRecord["LandClass"]);
                    string PartitionKey = GroupRecordsPair.Key + "(LandClass: " + LandClass + ")";
                    if (LandClassPartitioned.ContainsKey(PartitionKey))
                    {
                        LandClassPartitioned[PartitionKey].Add(InventoryRecord);
                    }
                    else
                    {
                        LandClassPartitioned.Add(PartitionKey, new List<DataRow>() { InventoryRecord });
                    }

                }
            }
             
            return LandClassPartitioned;
        }

        /// <summary>
        /// A classifier set name is a comma-separated list of values; the token at position i is
        /// kept when i+1 is in ClassifierIDPartitions and otherwise replaced with "?". Example:
        /// name "A,B,C" with [1, 3] gives "A,?,C" plus a space and the incoming label.
        /// </summary>
        private Dictionary<string, List<DataRow>> PartitionByClassifierValues(Dictionary<string, List<DataRow>> Inventory)
        {

            if (ClassifierIDPartitions.Count == 0)
            {
                return Inventory;
            }

            // Keeps the first name seen for each ClassifierSetID and ignores later rows with the
            // same ID.
            Dictionary<int, string> ClassifierSetIDtoNameMap = new Dictionary<int, string>();

            foreach (DataRow ClassifierSetRow in GeneratedDataset.ClassifierSetsForm.Table.Rows)
            {
                int ClassifierSetID = Convert.ToInt32(ClassifierSetRow["ClassifierSetID"]);
                string ClassifierSetName = Convert.ToString(ClassifierSetRow["Name"]);

                if (!ClassifierSetIDtoNameMap.ContainsKey(ClassifierSetID))
                {
                    ClassifierSetIDtoNameMap.Add(ClassifierSetID, ClassifierSetName);
                }
            }


            {
                Dictionary<string, List<DataRow>> ClassifierPartitioned = new Dictionary<string, List<DataRow>>();

                int ClassifierSetID = 0;
                string ClassifierSetName = "";

                foreach (KeyValuePair<string, List<DataRow>> GroupRecordsPair in Inventory)
                {
                    foreach (DataRow InventoryRecord in GroupRecordsPair.Value)
                    {
                        ClassifierSetID = Convert.ToInt32(InventoryRecord["ClassifierSetID"]);
                        // The indexer throws KeyNotFoundException if an inventory row refers to a
                        // ClassifierSetID missing from the classifier sets table.
                        ClassifierSetName = ClassifierSetIDtoNameMap[ClassifierSetID];

                        string[] NameTokens = ClassifierSetName.Split(new char[] { ',' }, StringSplitOptions.RemoveEmptyEntries);
                        string PartitionKey = "";
                        for (int i = 0; i < NameTokens.Length; i++)
                        {
                            if (ClassifierIDPartitions.Contains(i + 1))
                            {
                                PartitionKey += NameTokens[i] + ",";
                            }
                            else
                            {
                                PartitionKey += "?,";
                            }
                        }
                        // Removes the trailing comma left by the loop and then appends the label
                        // from the earlier passes.
                        PartitionKey = PartitionKey.Remove(PartitionKey.Length - 1, 1) + " " + GroupRecordsPair.Key;
                        if (ClassifierPartitioned.ContainsKey(PartitionKey))
                        {
                            ClassifierPartitioned[PartitionKey].Add(InventoryRecord);
                        }
                        else
                        {
                            ClassifierPartitioned.Add(PartitionKey, new List<DataRow>() { InventoryRecord });
                        }

                    }
                }
                return ClassifierPartitioned;
            }
        }

        private void InventoryGroupDialog_Load(object sender, EventArgs e)
        {

        }

     }
}
