/*
 * Provides a WinForms editor for merge run settings loaded from a database file named in the
 * global options. A run combo holds MergeSuitcase objects from a MergeModel, and picking one makes
 * RefreshForm copy the run's flags and numbers into the controls and list its attribute and
 * tolerance entries that are not marked deleted. Selecting an entry enables its detail group. The
 * category combo there narrows the sub category and field combos through the model's filter
 * tables, and each combo or bound edit is written straight into the entry object. New and Delete
 * change only the in-memory lists, while Save copies the header controls into the run, hands it to
 * the model, reloads everything and reselects the run. Several handlers are detached and
 * reattached around programmatic updates so that filling a control does not write back into the
 * model or re-enter the refresh cycle.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using MergeComposer.ObjectModel;

namespace MergeComposer
{
    /// <summary>
    /// Keeps one model and the run currently shown. The run combo's selected item is the run that
    /// edits apply to, while the suitcase field remembers which run the header controls were last
    /// filled from.
    /// </summary>
    public class UserControlMergeComposer : UserControl
    {
        /// <summary>
        /// The selected CBM run (merge) assumptions run if there are any.
        /// </summary>
        private MergeSuitcase suitcase;


        /// <summary>
        /// The main model of the merge composer.
        /// </summary>
        private MergeModel mergeModel;
        private IContainer components;
        /// <summary>
        /// Items are MergeSuitcase objects, and changing the selection runs RefreshForm.
        /// </summary>
        private ComboBox comboBoxCBMRunAssumption;
        private Label labelCBMRunAssumption;
        private GroupBox groupBoxAttributeAssumption;
        private GroupBox groupBoxAttribute;
        private Label label5;
        private Label label4;
        private Label label3;
        private ComboBox comboBoxAttributeCategory;
        private ComboBox comboBoxAttributeSubCategory;
        private ComboBox comboBoxAttributeField;
        /// <summary>
        /// Shows the selected run's attributes that are not marked deleted, in list order, and its
        /// selection drives the attribute detail group.
        /// </summary>
        private ListBox listBoxAttributeAssumptions;
        private GroupBox groupBox2;
        /// <summary>
        /// Works like the attribute list, for tolerances.
        /// </summary>
        private ListBox listBoxToleranceAssumptions;
        private GroupBox groupBoxTolerance;
        private Label label10;
        private Label label9;
        /// <summary>
        /// The two bound boxes write a parsed value into the selected tolerance on every text
        /// change.
        /// </summary>
        private TextBox textBoxToleranceUpper;
        private TextBox textBoxToleranceLower;
        private Label labelToleranceField;
        private Label labelToleranceSubCategory;
        private Label labelToleranceCategory;
        private ComboBox comboBoxToleranceCategory;
        private ComboBox comboBoxToleranceSubCategory;
        private ComboBox comboBoxToleranceField;
        private CheckBox checkBoxMergingOn;
        private CheckBox checkBoxBiasedMerging;
        /// <summary>
        /// This box and the negative diff box are created hidden in the designer layout, though
        /// RefreshForm still loads both from the run.
        /// </summary>
        private CheckBox checkBoxPreInsertion;
        private CheckBox checkBoxNegativeDiffMerging;
        private TextBox textBoxMaxMergeCandidates;
        private Label labelMaxMergeCandidates;
        private CheckBox checkBoxDeleteZeroAreaSVOs;
        private Label labelSmallAreaCriteria;
        private TextBox textBoxSmallAreaCriteria;
        private Label labelSmallSVOOption;
        private ComboBox comboBoxSmallSVOOption;
        private Button buttonDeleteAttributeAssumption;
        private Button buttonNewAttributeAssumption;
        private Button buttonDeleteToleranceAssumption;
        private Button buttonNewToleranceAssumption;
        private Button buttonSave;

        /// <summary>
        /// Constructor that takes nothing.
        /// </summary>
        public UserControlMergeComposer()
        {
            this.InitializeComponent();

            // Both path parts come from the shared options instance and are combined below, so the
            // model and the error message use the same full path.
            string m_inputDBPath    = Global.Options.getInstance("", false).InputDbPath;
            string m_InputDBFilename = Global.Options.getInstance("", false).InputDbFileName;

            // Only OLE DB errors are caught and reported in a message box; any other exception
            // raised while loading leaves the constructor.
            try
            {
                // The model has to exist before Initialize, which fills it and builds every combo
                // from its tables.
                mergeModel = new MergeModel(System.IO.Path.Combine(m_inputDBPath, m_InputDBFilename));

                // When a run exists, Initialize selects the last one, which calls RefreshForm
                // through the run combo's handler and sets the suitcase field before the lines
                // below read it.
                Initialize();

                // The option combo is still empty while that first RefreshForm runs, so the
                // selection made there cannot take; the enum values are added now and the run's
                // option is selected again below.
                foreach (SmallSVOOption e in Enum.GetValues(typeof(SmallSVOOption)))
                {
                    this.comboBoxSmallSVOOption.Items.Add(e);
                }

                // Show the selected run's stored option; the first option only when no run exists.
                if (suitcase != null)
                    comboBoxSmallSVOOption.SelectedItem = suitcase.SmallSVOOption;
                else
                    comboBoxSmallSVOOption.SelectedIndex = 0;

                // Both detail groups start disabled because no attribute or tolerance is selected
                // yet.
                SetToleranceEnabled(false);
                SetAttributesEnabled(false);
            }
            catch (System.Data.OleDb.OleDbException Oex)
            {
                // The full path is shown so the message tells which database could not be opened.
                MessageBox.Show("Cannot initialize MergeComposer on "
                    + System.IO.Path.Combine(m_inputDBPath, m_InputDBFilename)
                    + Oex.Message +" " + Oex.StackTrace);
            }
        }

        /// <summary>
        /// Per-instance initializer.
        /// </summary>
        private void Initialize()
        {
            //Fill in model from the database.
            mergeModel.Fill();

            // This runs before the category combos are built. When no run has been shown yet it
            // selects the last run, which triggers RefreshForm against the freshly filled model.
            FillRunAssumptions();

            // Both category combos are rebuilt from scratch, so a repeated call after Save does
            // not duplicate entries.
            comboBoxAttributeCategory.Items.Clear();
            comboBoxToleranceCategory.Items.Clear();

            foreach (KeyValuePair<Int32, MergingCategory> pair in mergeModel.HashedMergingCategories)
            {
                // Category ID 3 is offered for attributes but kept out of the tolerance category
                // list.
                if (pair.Value.CategoryID != 3)
                {
                    comboBoxToleranceCategory.Items.Add(pair.Value);
                }
                comboBoxAttributeCategory.Items.Add(pair.Value);
            }

            // These full lists only hold until an entry is selected; from then on they are
            // replaced by the sub categories that its category allows.
            comboBoxAttributeSubCategory.Items.Clear();
            comboBoxToleranceSubCategory.Items.Clear();

            foreach (KeyValuePair<Int32, MergingSubCategory> pair in mergeModel.HashedMergingSubCategories)
            {
                comboBoxAttributeSubCategory.Items.Add(pair.Value);
                comboBoxToleranceSubCategory.Items.Add(pair.Value);
            }


        }

        /// <summary>
        /// Refreshes the list of all CBM run assumptions into the relevant comboBox, comboBoxCBMRunAssumption.
        /// </summary>
        private void FillRunAssumptions()
        {
            // Clearing and re-adding lets this method run again after Save, with the suitcases the
            // model reloaded.
            comboBoxCBMRunAssumption.Items.Clear();

            //Prepopulate the run assumption box.
            foreach (MergeSuitcase suitCase in mergeModel.SuitCases)
            {
                comboBoxCBMRunAssumption.Items.Add(suitCase);
            }

            // Once a run has been shown, the caller keeps or restores the selection itself; Save
            // sets the index back after this method returns.
            if (suitcase != null) return;

            // On first load the last run in model order is selected, for example index 2 when
            // there are three runs; nothing is selected when the model has no runs.
            if (comboBoxCBMRunAssumption.Items.Count > 0)
            {
                comboBoxCBMRunAssumption.SelectedItem = comboBoxCBMRunAssumption.Items[comboBoxCBMRunAssumption.Items.Count - 1];
            }
        }

        /// <summary>
        /// Event handler for when a new run assumption is selected.
        /// <param name="sender">Occuring object.</param>
        /// <param name="e">Event args.</param>
        private void comboBoxCBMRunAssumption_SelectedIndexChanged(object sender, EventArgs e)
        {
            // RefreshForm reads the new selection from the combo itself, so the event arguments
            // are not needed.
            RefreshForm();
        }

        /// <summary>Since we only refresh complete run assumptions, committing to the database is done at the highest level
        /// - i.e. the run assumption level.</summary>
        private void buttonSave_Click(object sender, EventArgs e)
        {
            // Nothing is saved while no run is selected.
            if (comboBoxCBMRunAssumption.SelectedItem == null) return;

            // Taking the run from the combo again makes the header controls apply to exactly the
            // run being saved.
            suitcase = (MergeSuitcase)comboBoxCBMRunAssumption.SelectedItem;

            Int32 RunID = suitcase.RunID;

            suitcase.MergingOn = checkBoxMergingOn.Checked;
            suitcase.DeleteZeroAreas = checkBoxDeleteZeroAreaSVOs.Checked;
            suitcase.BiasedMerging = checkBoxBiasedMerging.Checked;
            suitcase.NegativeDiffMerging = checkBoxNegativeDiffMerging.Checked;
            suitcase.PreInsertion = true;
            // The cast needs an item selected in the option combo; the enum values are loaded into
            // it in the constructor.
            suitcase.SmallSVOOption = (SmallSVOOption)comboBoxSmallSVOOption.SelectedItem;

            // Both numbers are parsed straight into the run's fields. On a parse failure a message
            // is shown, and the database write and the reload are skipped.
            if (!Int32.TryParse(textBoxMaxMergeCandidates.Text, out suitcase.MaxNumberOfMergeCandidates))
            {
                MessageBox.Show("Max number of mergcandidates invalid");
                return;
            }
            if (!float.TryParse(textBoxSmallAreaCriteria.Text, out suitcase.SmallSVOCriteria))
            {
                MessageBox.Show("Small area criteria invalid");
                return;
            }

            // The index is captured before Initialize clears the run combo, because the reload
            // discards the selection.
            Int32 selectedIndex = comboBoxCBMRunAssumption.SelectedIndex;

            //Commit the edits made to the model to the database.
            mergeModel.SaveSuitCase(suitcase);

            //Refresh the combobox.
            Initialize();

            // After the reload no entry is selected, so both detail groups stay locked until the
            // user picks one.
            SetToleranceEnabled(false);
            SetAttributesEnabled(false);

            //Restore the index.
            comboBoxCBMRunAssumption.SelectedIndex = selectedIndex;
        }


        /// <summary>
        /// Refreshed the suitcase form.
        /// </summary>
        private void RefreshForm()
        {

            // Without a selected run there is nothing to show, and the controls keep their
            // content.
            if (comboBoxCBMRunAssumption.SelectedItem == null) return;

            // The run shown last is kept so that the check below can tell a switch of run from a
            // refresh of the same one.
            MergeSuitcase previousSuitcase = suitcase;

            suitcase = (MergeSuitcase)comboBoxCBMRunAssumption.SelectedItem;

            Int32 RunID = suitcase.RunID;

            //Populate all the little checkboxes and text fields when a different run is shown,
            //so unsaved edits stay while the same run is refreshed.
            if (!object.ReferenceEquals(previousSuitcase, suitcase))
            {
                checkBoxMergingOn.Checked = suitcase.MergingOn;
                checkBoxDeleteZeroAreaSVOs.Checked = suitcase.DeleteZeroAreas;
                checkBoxBiasedMerging.Checked = suitcase.BiasedMerging;
                checkBoxNegativeDiffMerging.Checked = suitcase.NegativeDiffMerging;
                checkBoxPreInsertion.Checked = suitcase.PreInsertion;
                // This assignment can raise the option combo's handler, which writes the same
                // value back into the run.
                comboBoxSmallSVOOption.SelectedItem = suitcase.SmallSVOOption;

                textBoxMaxMergeCandidates.Text = suitcase.MaxNumberOfMergeCandidates.ToString();
                textBoxSmallAreaCriteria.Text = suitcase.SmallSVOCriteria.ToString();
            }

            // Clearing the list drops its selection. Callers that need the entry kept must select
            // it again after this method, as the combo handlers do.
            listBoxAttributeAssumptions.Items.Clear();

            //Populate the attributes into the available attribute listbox.
            foreach(MergingAttribute mergingAttribute in suitcase.AttributeAssumption.Attributes)
            {
                // Entries marked deleted stay in the run's list but are hidden. New numbers the
                // next entry from the full list, deleted ones included.
                if (!mergingAttribute.IsDeleted)
                    listBoxAttributeAssumptions.Items.Add(mergingAttribute);
            }

            listBoxToleranceAssumptions.Items.Clear();

            //Populate the tolerances into the available tolerance listbox.
            foreach (MergingTolerance mergingTolerance in suitcase.ToleranceAssumption.Tolerances)
            {
                // Deleted tolerances are hidden in the same way.
                if (!mergingTolerance.IsDeleted)
                    listBoxToleranceAssumptions.Items.Add(mergingTolerance);
            }
        }

        /// <summary>
        /// Toggle availability of the tolerance assumption groupbox
        /// </summary>
        /// <param name="Enabled"></param>
        private void SetToleranceEnabled(Boolean Enabled)
        {
            // Only the detail group's children are toggled; the list and the New and Delete
            // buttons stay usable.
            foreach (Control control in this.groupBoxTolerance.Controls)
            {
                control.Enabled = Enabled;
            }
        }

        /// <summary>
        /// Furnishes the UI with a new tolerance assumption
        /// </summary>
        /// <param name="sender">object with event</param>
        /// <param name="e">event details</param>
        private void buttonNewToleranceAssumption_Click(object sender, EventArgs e)
        {
            // A tolerance can only be added to a selected run.
            if (comboBoxCBMRunAssumption.SelectedItem == null) return;

            MergeSuitcase selectedSuitcase = (MergeSuitcase)comboBoxCBMRunAssumption.SelectedItem;

            Int32 mergingToleranceLookupID = 0;

            // The lookup ID is one past the ID of the last entry in the list, deleted entries
            // included. With entries numbered 1, 2 and 4 the new one gets 5; an empty list starts
            // at 1.
            if (selectedSuitcase.ToleranceAssumption.Tolerances.Count == 0)
            {
                mergingToleranceLookupID = 1;
            }
            else
            {
                mergingToleranceLookupID =
                       selectedSuitcase.ToleranceAssumption.Tolerances[selectedSuitcase.ToleranceAssumption.Tolerances.Count - 1].MergingToleranceLookupID
                    + 1;
            }

            // This is the run's own list, so adding to it changes the run in memory; the database
            // is only written when Save passes the run to the model.
            List<MergingTolerance> TolerancesInStore = selectedSuitcase.ToleranceAssumption.Tolerances;

            MergingTolerance newTolerance = new MergingTolerance();

            newTolerance.MergingToleranceAssumptionID   = selectedSuitcase.ToleranceAssumption.MergingToleranceAssumptionID;
            newTolerance.MergingToleranceLookupID       = mergingToleranceLookupID;
            // The new entry starts on the entries stored under key 0 of each model table and on
            // zero bounds. The filters adjust its sub category and field once it is selected.
            newTolerance.Category                       = mergeModel.HashedMergingCategories[0];
            newTolerance.Field                          = mergeModel.HashedMergingFields[0];
            newTolerance.SubCategory                    = mergeModel.HashedMergingSubCategories[0];
            newTolerance.LowerBound                     = 0.000;
            newTolerance.UpperBound                     = 0.000;

            //Temporarily add the tolerance to the Run Assumptions's merging tolerance.
            TolerancesInStore.Add(newTolerance);

            //Disable editing controls until a new tolerance is selected.
            SetToleranceEnabled(false);

            //Refresh the UI.
            RefreshForm();

            //Pick the last thing in the listbox - hopefully the one we want.
            if (this.listBoxToleranceAssumptions.Items.Count > 0)
            {
                // RefreshForm lists entries in store order and the new one was appended, so it is
                // the last visible item. Selecting it raises the list handler, which enables the
                // group and loads the combos.
                this.listBoxToleranceAssumptions.SelectedItem = listBoxToleranceAssumptions.Items[listBoxToleranceAssumptions.Items.Count - 1];
            }

        }

        /// <summary>
        /// Deletes the selected tolerance assumption
        /// </summary>
        /// <param name="sender">object with event</param>
        /// <param name="e">event details</param>
        private void buttonDeleteToleranceAssumption_Click(object sender, EventArgs e)
        {
            // Nothing happens while no tolerance is selected.
            if (listBoxToleranceAssumptions.SelectedItem == null) return;

            //Cast the item selected to a tolerance.
            MergingTolerance mergingTolerance = (MergingTolerance)listBoxToleranceAssumptions.SelectedItem;

            // The entry is only flagged, not removed, so its lookup ID still counts when the next
            // one is numbered. RefreshForm then hides it and leaves the list with no selection.
            mergingTolerance.IsDeleted = true;

            RefreshForm();
        }


        /// <summary>
        /// Scene action when a selection change has occured in the tolerances to be used.
        /// This displays the appropriate tolerance fields in the selected tolerances detail UI box.
        /// <param name="sender">object with event</param>
        /// <param name="e">event details</param>
        private void listBoxToleranceAssumptions_SelectedIndexChanged(object sender, EventArgs e)
        {
            // With no entry selected, as after RefreshForm clears the list, the group is locked
            // and nothing is loaded.
            if (listBoxToleranceAssumptions.SelectedItem == null)
            {
                SetToleranceEnabled(false);
                return;
            }
            else
            {
                SetToleranceEnabled(true);
            }

            MergingTolerance mergingTolerance = (MergingTolerance)listBoxToleranceAssumptions.SelectedItem;

            // The bound handlers are detached so showing the stored bounds does not write them back.
            textBoxToleranceUpper.TextChanged -= new EventHandler(textBoxToleranceUpper_TextChanged);
            textBoxToleranceLower.TextChanged -= new EventHandler(textBoxToleranceLower_TextChanged);
            textBoxToleranceUpper.Text = mergingTolerance.UpperBound.ToString();
            textBoxToleranceLower.Text = mergingTolerance.LowerBound.ToString();
            textBoxToleranceUpper.TextChanged += new EventHandler(textBoxToleranceUpper_TextChanged);
            textBoxToleranceLower.TextChanged += new EventHandler(textBoxToleranceLower_TextChanged);

            // Setting the category can raise the category handler, which stores it, refreshes the
            // form and reselects this entry. That nested pass ends once the combo already shows
            // the entry's category, because an unchanged selection raises no event.
            comboBoxToleranceCategory.SelectedItem = mergingTolerance.Category;

            // Sub categories are rebuilt before fields. Both read the category of the entry just
            // shown, and either can replace the entry's value when that category does not allow
            // it.
            RefreshToleranceSubCategories(mergingTolerance);
            RefreshToleranceFieldsComboBox(mergingTolerance);
        }

        /// <summary>
        /// Rebuilds the tolerance field combo with only the fields that the entry's category
        /// allows, and shows the entry's field, replacing it when it is not allowed. The handler is
        /// off during the rebuild so that clearing and reselecting do not write back. It is
        /// reattached before the fallback selection, so choosing index 0 stores the first allowed
        /// field through the handler. Example: a category allows fields 2 and 5, listed in that
        /// order, and the entry has field 7. Field is first set to the key-0 field, then index 0
        /// selects field 2 and the handler stores it. With no allowed field the text is blanked and
        /// the entry keeps the key-0 field.
        /// </summary>
        private void RefreshToleranceFieldsComboBox(MergingTolerance Selection)
        {
            comboBoxToleranceField.SelectedIndexChanged -= new EventHandler(comboBoxToleranceField_SelectedIndexChanged);

            comboBoxToleranceField.Items.Clear();

            foreach (KeyValuePair<Int32, MergingField> entry in mergeModel.HashedMergingFields)
            {
                //Only add those fields that are allowed for that category.

                if (mergeModel.CategoryToFieldFilter[Selection.Category.CategoryID].Contains(entry.Value.FieldID))
                {
                    comboBoxToleranceField.Items.Add(entry.Value);
                }
            }

            if (comboBoxToleranceField.Items.Contains(Selection.Field))
            {
                comboBoxToleranceField.SelectedItem = Selection.Field;
            }
            else
            {
                //Nothing in the selection - default the merging field to the first merging field.

                Selection.Field = mergeModel.HashedMergingFields[0];

                comboBoxToleranceField.SelectedItem = null;
            }

            comboBoxToleranceField.SelectedIndexChanged += new EventHandler(comboBoxToleranceField_SelectedIndexChanged);

            if (comboBoxToleranceField.SelectedItem == null && comboBoxToleranceField.Items.Count > 0)
            {
                comboBoxToleranceField.SelectedIndex = 0;
            }
            else
            {
                if (comboBoxToleranceField.Items.Count == 0)
                    comboBoxToleranceField.Text = "";
            }
        }
        /// <summary>
        /// Does for sub categories what RefreshToleranceFieldsComboBox does for fields, using the
        /// category's sub category filter. A sub category that is not allowed is replaced by the
        /// key-0 entry and then by the first allowed one through the handler; an empty result
        /// blanks the text.
        /// </summary>
        private void RefreshToleranceSubCategories(MergingTolerance Selection)
        {
            comboBoxToleranceSubCategory.SelectedIndexChanged -= new EventHandler(comboBoxToleranceSubCategory_SelectedIndexChanged);

            comboBoxToleranceSubCategory.Items.Clear();

            foreach (KeyValuePair<Int32, MergingSubCategory> entry in mergeModel.HashedMergingSubCategories)
            {
                //Only add those sub categories that are allowed for that category.

                if (mergeModel.CategoryToSubCategoryFilter[Selection.Category.CategoryID].Contains(entry.Value.SubCategoryID))
                {
                    comboBoxToleranceSubCategory.Items.Add(entry.Value);
                }
            }

            if (comboBoxToleranceSubCategory.Items.Contains(Selection.SubCategory))
            {
                comboBoxToleranceSubCategory.SelectedItem = Selection.SubCategory;
            }
            else
            {
                //Nothing in the selection - default the merging sub category to the first merging sub category.

                Selection.SubCategory = mergeModel.HashedMergingSubCategories[0];

                comboBoxToleranceSubCategory.SelectedItem = null;
            }

            comboBoxToleranceSubCategory.SelectedIndexChanged += new EventHandler(comboBoxToleranceSubCategory_SelectedIndexChanged);

            if (comboBoxToleranceSubCategory.SelectedItem == null && comboBoxToleranceSubCategory.Items.Count > 0)
            {
                comboBoxToleranceSubCategory.SelectedIndex = 0;
            }
            else
            {
                if (comboBoxToleranceSubCategory.Items.Count == 0)
                    comboBoxToleranceSubCategory.Text = "";
            }
        }

        /// <summary>
        /// Stores the chosen field on the selected tolerance, and ignores a null selection such as
        /// during a rebuild. RefreshForm clears the list selection, so the entry is selected again,
        /// which reloads the detail combos through the list handler.
        /// </summary>
        private void comboBoxToleranceField_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (listBoxToleranceAssumptions.SelectedItem == null)
                return;

            if (comboBoxToleranceField.SelectedItem == null)
                return;

            MergingTolerance mergingTolerance = (MergingTolerance)listBoxToleranceAssumptions.SelectedItem;

            mergingTolerance.Field = (MergingField)this.comboBoxToleranceField.SelectedItem;

            RefreshForm();

            listBoxToleranceAssumptions.SelectedItem = mergingTolerance;
        }

        /// <summary>
        /// Writes the chosen sub category back to the selected tolerance in the same way as the
        /// field handler.
        /// </summary>
        private void comboBoxToleranceSubCategory_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (listBoxToleranceAssumptions.SelectedItem == null)
                return;

            if (comboBoxToleranceSubCategory.SelectedItem == null)
                return;

            MergingTolerance mergingTolerance = (MergingTolerance)listBoxToleranceAssumptions.SelectedItem;

            mergingTolerance.SubCategory = (MergingSubCategory)this.comboBoxToleranceSubCategory.SelectedItem;

            RefreshForm();

            listBoxToleranceAssumptions.SelectedItem = mergingTolerance;
        }

        /// <summary>
        /// Stores the new category. The reselection at the end reruns the list handler, which
        /// refilters the sub category and field combos and replaces any value that the new category
        /// does not allow.
        /// </summary>
        private void comboBoxToleranceCategory_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (listBoxToleranceAssumptions.SelectedItem == null)
                return;

            if (comboBoxToleranceCategory.SelectedItem == null)
                return;

            MergingTolerance mergingTolerance = (MergingTolerance)listBoxToleranceAssumptions.SelectedItem;

            mergingTolerance.Category = (MergingCategory)this.comboBoxToleranceCategory.SelectedItem;

            RefreshForm();

            listBoxToleranceAssumptions.SelectedItem = mergingTolerance;
        }

        /// <summary>
        /// Parses the upper bound on every text change, using the current culture's number format.
        /// Text that does not parse, such as an empty box or "abc", stores NaN rather than keeping
        /// the old value; "2.5" stores 2.5.
        /// </summary>
        private void textBoxToleranceUpper_TextChanged(object sender, EventArgs e)
        {
            if (listBoxToleranceAssumptions.SelectedItem == null)
                return;

            MergingTolerance mergingTolerance = (MergingTolerance)listBoxToleranceAssumptions.SelectedItem;
            float tryFloat = 0f;

            if (float.TryParse(this.textBoxToleranceUpper.Text, out tryFloat))
            {
                mergingTolerance.UpperBound = tryFloat;
            }
            else
            {
                mergingTolerance.UpperBound = Double.NaN;
            }

            // RefreshFormKeeping is used instead of RefreshForm plus a plain reselection, so that
            // the list handler does not run and reset the box while the user is typing.
            RefreshFormKeeping(mergingTolerance);
        }

        /// <summary>
        /// Handles the lower bound the same way the upper bound handler does, storing NaN when the
        /// text does not parse.
        /// </summary>
        private void textBoxToleranceLower_TextChanged(object sender, EventArgs e)
        {
            if (listBoxToleranceAssumptions.SelectedItem == null)
                return;

            MergingTolerance mergingTolerance = (MergingTolerance)listBoxToleranceAssumptions.SelectedItem;
            float tryFloat = 0f;

            if (float.TryParse(this.textBoxToleranceLower.Text, out tryFloat))
            {
                mergingTolerance.LowerBound = tryFloat;
            }
            else
            {
                mergingTolerance.LowerBound = Double.NaN;
            }

            RefreshFormKeeping(mergingTolerance);
        }

        /// <summary>
        /// Refreshes the form and selects the tolerance again; the list handler is detached so the
        /// bound box being typed in keeps its text, stays enabled and keeps focus.
        /// </summary>
        private void RefreshFormKeeping(MergingTolerance mergingTolerance)
        {
            // The handler is detached before RefreshForm, because both the clear and the
            // reselection would otherwise run it.
            listBoxToleranceAssumptions.SelectedIndexChanged -= new EventHandler(listBoxToleranceAssumptions_SelectedIndexChanged);

            RefreshForm();

            // The entry is reselected while the handler is detached, and the handler is restored
            // afterwards so that later user clicks load the details again.
            listBoxToleranceAssumptions.SelectedItem = mergingTolerance;

            listBoxToleranceAssumptions.SelectedIndexChanged += new EventHandler(listBoxToleranceAssumptions_SelectedIndexChanged);
        }

        /// <summary>
        /// Toggles only the children of the attribute detail group, like SetToleranceEnabled does
        /// for tolerances.
        /// </summary>
        private void SetAttributesEnabled(Boolean Enabled)
        {
            foreach (Control control in this.groupBoxAttribute.Controls)
            {
                control.Enabled = Enabled;
            }
        }

        /// <summary>
        /// Creates a new attribute assumption in the UI.
        /// <param name="sender">object with event</param>
        /// <param name="e">event details</param>
        private void buttonNewAttributeAssumption_Click(object sender, EventArgs e)
        {
            // An attribute can only be added to a selected run.
            if (comboBoxCBMRunAssumption.SelectedItem == null) return;

            MergeSuitcase selectedSuitcase = (MergeSuitcase)comboBoxCBMRunAssumption.SelectedItem;

            Int32 mergingAttributeLookupID = 0;

            // Attributes are numbered like tolerances: one past the last entry's lookup ID,
            // deleted entries included, or 1 for an empty list.
            if (selectedSuitcase.AttributeAssumption.Attributes.Count == 0)
            {
                mergingAttributeLookupID = 1;
            }
            else
            {
                mergingAttributeLookupID =
                selectedSuitcase.AttributeAssumption.Attributes[selectedSuitcase.AttributeAssumption.Attributes.Count - 1].MergingAttributeLookupID + 1;
            }

            List<MergingAttribute> AttributesInStore = selectedSuitcase.AttributeAssumption.Attributes;

            MergingAttribute newAttribute = new MergingAttribute();

            newAttribute.MergingAttributeAssumptionID   = selectedSuitcase.AttributeAssumption.MergingAttributeAssumptionID;
            newAttribute.MergingAttributeLookupID       = mergingAttributeLookupID;
            // Attributes have no bounds; category, field and sub category start on the key-0
            // entries of the model tables.
            newAttribute.Category                       = mergeModel.HashedMergingCategories[0];
            newAttribute.Field                          = mergeModel.HashedMergingFields[0];
            newAttribute.SubCategory                    = mergeModel.HashedMergingSubCategories[0];

            //Temporarily add the attribute to the Run Assumptions's merging attributes.
            AttributesInStore.Add(newAttribute);

            //Disable editing controls until a new attribute is selected.
            SetAttributesEnabled(false);

            //Refresh the UI.
            RefreshForm();

            //Pick the last thing in the listbox - hopefully the one we want.
            if (this.listBoxAttributeAssumptions.Items.Count > 0)
            {
                // As for tolerances, the appended entry is the last visible one, and selecting it
                // enables the attribute group through the list handler.
                this.listBoxAttributeAssumptions.SelectedItem = listBoxAttributeAssumptions.Items[listBoxAttributeAssumptions.Items.Count - 1];
            }
        }

        /// <summary>
        /// Flags the selected attribute as deleted so that RefreshForm hides it. It stays in the
        /// run's list and still counts when the next attribute is numbered.
        /// </summary>
        private void buttonDeleteAttributeAssumption_Click(object sender, EventArgs e)
        {
            if (listBoxAttributeAssumptions.SelectedItem == null) return;

            //Cast the item selected to an attribute.
            MergingAttribute mergingAttribute = (MergingAttribute)listBoxAttributeAssumptions.SelectedItem;

            mergingAttribute.IsDeleted = true;

            RefreshForm();
        }

        /// <summary>
        /// Occurs when a new attribute assumption is selected in the list view.
        /// <param name="sender">Object with event</param>
        /// <param name="e">Event In Question</param>
        /// </summary>
        private void listBoxAttributeAssumptions_SelectedIndexChanged(object sender, EventArgs e)
        {
            // With no selection the group is locked, as after a refresh clears the list.
            if (listBoxAttributeAssumptions.SelectedItem == null)
            {
                SetAttributesEnabled(false);
                return;
            }
            else
            {
                SetAttributesEnabled(true);
            }

            MergingAttribute mergingAttribute = (MergingAttribute)listBoxAttributeAssumptions.SelectedItem;

            // This can raise the category handler, which writes back, refreshes and reselects, in
            // the same nested pass as for tolerances.
            this.comboBoxAttributeCategory.SelectedItem = mergingAttribute.Category;

            // The attribute category combo lists every category, but sub categories and fields
            // still follow the filters for the category shown.
            RefreshAttributesSubCategories(mergingAttribute);
            RefreshAttributeFieldsComboBox(mergingAttribute);
        }

        /// <summary>
        /// Attribute category selection changed.
        /// <param name="sender">Sending Object</param>
        /// <param name="e">Incoming Event</param>
        private void comboBoxAttributeCategory_SelectedIndexChanged(object sender, EventArgs e)
        {
            // The handler is ignored when no attribute is selected and when the combo has no
            // selection during a rebuild.
            if (listBoxAttributeAssumptions.SelectedItem == null)
                return;

            if (comboBoxAttributeCategory.SelectedItem == null)
                return;

            MergingAttribute mergingAttribute = (MergingAttribute)listBoxAttributeAssumptions.SelectedItem;

            mergingAttribute.Category = (MergingCategory)this.comboBoxAttributeCategory.SelectedItem;

            RefreshForm();

            // Reselecting reruns the list handler, which refilters sub categories and fields for
            // the new category.
            listBoxAttributeAssumptions.SelectedItem = mergingAttribute;
        }
        /// <summary>
        /// Stores the chosen sub category on the selected attribute, then refreshes the form and
        /// reselects the attribute.
        /// </summary>
        private void comboBoxAttributeSubCategory_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (listBoxAttributeAssumptions.SelectedItem == null)
                return;

            if (comboBoxAttributeSubCategory.SelectedItem == null)
                return;

            MergingAttribute mergingAttribute = (MergingAttribute)listBoxAttributeAssumptions.SelectedItem;

            mergingAttribute.SubCategory = (MergingSubCategory)this.comboBoxAttributeSubCategory.SelectedItem;

            RefreshForm();

            listBoxAttributeAssumptions.SelectedItem = mergingAttribute;
        }
        /// <summary>
        /// Stores the chosen field on the selected attribute, then refreshes and reselects it in
        /// the same way.
        /// </summary>
        private void comboBoxAttributeField_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (listBoxAttributeAssumptions.SelectedItem == null)
                return;

            if (comboBoxAttributeField.SelectedItem == null)
                return;

            MergingAttribute mergingAttribute = (MergingAttribute)listBoxAttributeAssumptions.SelectedItem;

            mergingAttribute.Field = (MergingField)this.comboBoxAttributeField.SelectedItem;

            RefreshForm();

            listBoxAttributeAssumptions.SelectedItem = mergingAttribute;
        }

        /// <summary>
        /// Attribute counterpart of RefreshToleranceFieldsComboBox. It lists only the fields the
        /// category allows and keeps the attribute's field when it is allowed. Otherwise it sets
        /// the field to the key-0 entry and lets the reattached handler store the first listed
        /// field; with no allowed field the text is blanked.
        /// </summary>
        private void RefreshAttributeFieldsComboBox(MergingAttribute Selection)
        {
            comboBoxAttributeField.SelectedIndexChanged -= new EventHandler(comboBoxAttributeField_SelectedIndexChanged);

            comboBoxAttributeField.Items.Clear();

            foreach (KeyValuePair<Int32, MergingField> entry in mergeModel.HashedMergingFields)
            {
                //Only add those fields that are allowed for that category.

                if (mergeModel.CategoryToFieldFilter[Selection.Category.CategoryID].Contains(entry.Value.FieldID))
                {
                    comboBoxAttributeField.Items.Add(entry.Value);
                }
            }

            if (comboBoxAttributeField.Items.Contains(Selection.Field))
            {
                comboBoxAttributeField.SelectedItem = Selection.Field;

            }
            else
            {
                //Nothing in the selection - default the merging field to the first merging field.

                Selection.Field = mergeModel.HashedMergingFields[0];

                comboBoxAttributeField.SelectedItem = null;
            }

            comboBoxAttributeField.SelectedIndexChanged += new EventHandler(comboBoxAttributeField_SelectedIndexChanged);

            if (comboBoxAttributeField.SelectedItem == null && comboBoxAttributeField.Items.Count > 0)
            {
                comboBoxAttributeField.SelectedIndex = 0;
            }
            else
            {
                if (comboBoxAttributeField.Items.Count == 0)
                    comboBoxAttributeField.Text = "";
            }

        }
        /// <summary>
        /// Attribute counterpart of RefreshToleranceSubCategories. A disallowed sub category
        /// becomes the key-0 entry and then the first allowed one through the handler, and an empty
        /// filtered list blanks the text.
        /// </summary>
        private void RefreshAttributesSubCategories(MergingAttribute Selection)
        {
            comboBoxAttributeSubCategory.SelectedIndexChanged -= new EventHandler(comboBoxAttributeSubCategory_SelectedIndexChanged);

            comboBoxAttributeSubCategory.Items.Clear();

            foreach (KeyValuePair<Int32, MergingSubCategory> entry in mergeModel.HashedMergingSubCategories)
            {
                //Only add those sub categories that are allowed for that category.

                if (mergeModel.CategoryToSubCategoryFilter[Selection.Category.CategoryID].Contains(entry.Value.SubCategoryID))
                {
                    comboBoxAttributeSubCategory.Items.Add(entry.Value);
                }
            }

            if (comboBoxAttributeSubCategory.Items.Contains(Selection.SubCategory))
            {
                comboBoxAttributeSubCategory.SelectedItem = Selection.SubCategory;
            }
            else
            {
                //Nothing in the selection - default the merging sub category to the first merging sub category.

                Selection.SubCategory = mergeModel.HashedMergingSubCategories[0];

                comboBoxAttributeSubCategory.SelectedItem = null;
            }

            comboBoxAttributeSubCategory.SelectedIndexChanged += new EventHandler(comboBoxAttributeSubCategory_SelectedIndexChanged);

            if (comboBoxAttributeSubCategory.SelectedItem == null && comboBoxAttributeSubCategory.Items.Count > 0)
            {
                comboBoxAttributeSubCategory.SelectedIndex = 0;
            }
            else
            {
                if (comboBoxAttributeSubCategory.Items.Count == 0)
                    comboBoxAttributeSubCategory.Text = "";
            }

        }

        /// <summary>
        /// Writes the option straight into the selected run, so the run changes in memory without
        /// Save, and Save copies it again before writing. Null selections, as while the combo is
        /// being filled, are ignored.
        /// </summary>
        private void comboBoxSmallSVOOption_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (comboBoxCBMRunAssumption.SelectedItem == null || comboBoxSmallSVOOption.SelectedItem == null) 
                return;

            MergeSuitcase mergeSuitcase = (MergeSuitcase)comboBoxCBMRunAssumption.SelectedItem;
            mergeSuitcase.SmallSVOOption = (SmallSVOOption)comboBoxSmallSVOOption.SelectedItem;
        }

        /// <summary>
        /// and the deallocation complement
        /// </summary>
        /// <param name="disposing"></param>
        protected override void Dispose(bool disposing)
        {
            // The component container is released only when disposing from managed code, and the
            // base class disposes the controls.
            if( disposing && (components!= null) )
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Creates and positions every control, adds each one to its group box and wires every
        /// event handler used above. Layout is suspended while properties are set and resumed at
        /// the end, and the pre insertion and negative diff check boxes are created hidden.
        /// </summary>
        private void InitializeComponent()
        {
            this.comboBoxCBMRunAssumption = new System.Windows.Forms.ComboBox();
            this.labelCBMRunAssumption = new System.Windows.Forms.Label();
            this.groupBoxAttributeAssumption = new System.Windows.Forms.GroupBox();
            this.buttonDeleteAttributeAssumption = new System.Windows.Forms.Button();
            this.buttonNewAttributeAssumption = new System.Windows.Forms.Button();
            this.listBoxAttributeAssumptions = new System.Windows.Forms.ListBox();
            this.groupBoxAttribute = new System.Windows.Forms.GroupBox();
            this.label5 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.comboBoxAttributeCategory = new System.Windows.Forms.ComboBox();
            this.comboBoxAttributeSubCategory = new System.Windows.Forms.ComboBox();
            this.comboBoxAttributeField = new System.Windows.Forms.ComboBox();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.buttonDeleteToleranceAssumption = new System.Windows.Forms.Button();
            this.buttonNewToleranceAssumption = new System.Windows.Forms.Button();
            this.listBoxToleranceAssumptions = new System.Windows.Forms.ListBox();
            this.groupBoxTolerance = new System.Windows.Forms.GroupBox();
            this.label10 = new System.Windows.Forms.Label();
            this.label9 = new System.Windows.Forms.Label();
            this.textBoxToleranceUpper = new System.Windows.Forms.TextBox();
            this.textBoxToleranceLower = new System.Windows.Forms.TextBox();
            this.labelToleranceField = new System.Windows.Forms.Label();
            this.labelToleranceSubCategory = new System.Windows.Forms.Label();
            this.labelToleranceCategory = new System.Windows.Forms.Label();
            this.comboBoxToleranceCategory = new System.Windows.Forms.ComboBox();
            this.comboBoxToleranceSubCategory = new System.Windows.Forms.ComboBox();
            this.comboBoxToleranceField = new System.Windows.Forms.ComboBox();
            this.checkBoxMergingOn = new System.Windows.Forms.CheckBox();
            this.checkBoxBiasedMerging = new System.Windows.Forms.CheckBox();
            this.checkBoxPreInsertion = new System.Windows.Forms.CheckBox();
            this.checkBoxNegativeDiffMerging = new System.Windows.Forms.CheckBox();
            this.textBoxMaxMergeCandidates = new System.Windows.Forms.TextBox();
            this.labelMaxMergeCandidates = new System.Windows.Forms.Label();
            this.checkBoxDeleteZeroAreaSVOs = new System.Windows.Forms.CheckBox();
            this.labelSmallAreaCriteria = new System.Windows.Forms.Label();
            this.textBoxSmallAreaCriteria = new System.Windows.Forms.TextBox();
            this.labelSmallSVOOption = new System.Windows.Forms.Label();
            this.comboBoxSmallSVOOption = new System.Windows.Forms.ComboBox();
            this.buttonSave = new System.Windows.Forms.Button();
            this.groupBoxAttributeAssumption.SuspendLayout();
            this.groupBoxAttribute.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.groupBoxTolerance.SuspendLayout();
            this.SuspendLayout();
            // 
            // comboBoxCBMRunAssumption
            // 
            this.comboBoxCBMRunAssumption.FormattingEnabled = true;
            this.comboBoxCBMRunAssumption.Location = new System.Drawing.Point(138, 16);
            this.comboBoxCBMRunAssumption.Name = "comboBoxCBMRunAssumption";
            this.comboBoxCBMRunAssumption.Size = new System.Drawing.Size(601, 21);
            this.comboBoxCBMRunAssumption.TabIndex = 0;
            this.comboBoxCBMRunAssumption.SelectedIndexChanged += new System.EventHandler(this.comboBoxCBMRunAssumption_SelectedIndexChanged);
            // 
            // labelCBMRunAssumption
            // 
            this.labelCBMRunAssumption.AutoSize = true;
            this.labelCBMRunAssumption.Location = new System.Drawing.Point(22, 19);
            this.labelCBMRunAssumption.Name = "labelCBMRunAssumption";
            this.labelCBMRunAssumption.Size = new System.Drawing.Size(110, 13);
            this.labelCBMRunAssumption.TabIndex = 1;
            this.labelCBMRunAssumption.Text = "CBM Run Assumption";
            // 
            // groupBoxAttributeAssumption
            // 
            this.groupBoxAttributeAssumption.Controls.Add(this.buttonDeleteAttributeAssumption);
            this.groupBoxAttributeAssumption.Controls.Add(this.buttonNewAttributeAssumption);
            this.groupBoxAttributeAssumption.Controls.Add(this.listBoxAttributeAssumptions);
            this.groupBoxAttributeAssumption.Controls.Add(this.groupBoxAttribute);
            this.groupBoxAttributeAssumption.Location = new System.Drawing.Point(9, 100);
            this.groupBoxAttributeAssumption.Name = "groupBoxAttributeAssumption";
            this.groupBoxAttributeAssumption.Size = new System.Drawing.Size(362, 327);
            this.groupBoxAttributeAssumption.TabIndex = 2;
            this.groupBoxAttributeAssumption.TabStop = false;
            this.groupBoxAttributeAssumption.Text = "Attribute Assumptions";
            // 
            // buttonDeleteAttributeAssumption
            // 
            this.buttonDeleteAttributeAssumption.Location = new System.Drawing.Point(271, 133);
            this.buttonDeleteAttributeAssumption.Name = "buttonDeleteAttributeAssumption";
            this.buttonDeleteAttributeAssumption.Size = new System.Drawing.Size(75, 23);
            this.buttonDeleteAttributeAssumption.TabIndex = 12;
            this.buttonDeleteAttributeAssumption.Text = "Delete";
            this.buttonDeleteAttributeAssumption.UseVisualStyleBackColor = true;
            this.buttonDeleteAttributeAssumption.Click += new System.EventHandler(this.buttonDeleteAttributeAssumption_Click);
            // 
            // buttonNewAttributeAssumption
            // 
            this.buttonNewAttributeAssumption.Location = new System.Drawing.Point(190, 133);
            this.buttonNewAttributeAssumption.Name = "buttonNewAttributeAssumption";
            this.buttonNewAttributeAssumption.Size = new System.Drawing.Size(75, 23);
            this.buttonNewAttributeAssumption.TabIndex = 9;
            this.buttonNewAttributeAssumption.Text = "New";
            this.buttonNewAttributeAssumption.UseVisualStyleBackColor = true;
            this.buttonNewAttributeAssumption.Click += new System.EventHandler(this.buttonNewAttributeAssumption_Click);
            // 
            // listBoxAttributeAssumptions
            // 
            this.listBoxAttributeAssumptions.FormattingEnabled = true;
            this.listBoxAttributeAssumptions.Location = new System.Drawing.Point(11, 19);
            this.listBoxAttributeAssumptions.Name = "listBoxAttributeAssumptions";
            this.listBoxAttributeAssumptions.Size = new System.Drawing.Size(335, 108);
            this.listBoxAttributeAssumptions.TabIndex = 8;
            this.listBoxAttributeAssumptions.SelectedIndexChanged += new System.EventHandler(this.listBoxAttributeAssumptions_SelectedIndexChanged);
            // 
            // groupBoxAttribute
            // 
            this.groupBoxAttribute.Controls.Add(this.label5);
            this.groupBoxAttribute.Controls.Add(this.label4);
            this.groupBoxAttribute.Controls.Add(this.label3);
            this.groupBoxAttribute.Controls.Add(this.comboBoxAttributeCategory);
            this.groupBoxAttribute.Controls.Add(this.comboBoxAttributeSubCategory);
            this.groupBoxAttribute.Controls.Add(this.comboBoxAttributeField);
            this.groupBoxAttribute.Location = new System.Drawing.Point(11, 159);
            this.groupBoxAttribute.Name = "groupBoxAttribute";
            this.groupBoxAttribute.Size = new System.Drawing.Size(335, 162);
            this.groupBoxAttribute.TabIndex = 7;
            this.groupBoxAttribute.TabStop = false;
            this.groupBoxAttribute.Text = "Attribute";
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(12, 76);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(29, 13);
            this.label5.TabIndex = 10;
            this.label5.Text = "Field";
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(10, 49);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(71, 13);
            this.label4.TabIndex = 9;
            this.label4.Text = "Sub Category";
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(10, 22);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(49, 13);
            this.label3.TabIndex = 8;
            this.label3.Text = "Category";
            // 
            // comboBoxAttributeCategory
            // 
            this.comboBoxAttributeCategory.FormattingEnabled = true;
            this.comboBoxAttributeCategory.Location = new System.Drawing.Point(82, 19);
            this.comboBoxAttributeCategory.Name = "comboBoxAttributeCategory";
            this.comboBoxAttributeCategory.Size = new System.Drawing.Size(237, 21);
            this.comboBoxAttributeCategory.TabIndex = 2;
            this.comboBoxAttributeCategory.SelectedIndexChanged += new System.EventHandler(this.comboBoxAttributeCategory_SelectedIndexChanged);
            // 
            // comboBoxAttributeSubCategory
            // 
            this.comboBoxAttributeSubCategory.FormattingEnabled = true;
            this.comboBoxAttributeSubCategory.Location = new System.Drawing.Point(82, 46);
            this.comboBoxAttributeSubCategory.Name = "comboBoxAttributeSubCategory";
            this.comboBoxAttributeSubCategory.Size = new System.Drawing.Size(237, 21);
            this.comboBoxAttributeSubCategory.TabIndex = 3;
            this.comboBoxAttributeSubCategory.SelectedIndexChanged += new System.EventHandler(this.comboBoxAttributeSubCategory_SelectedIndexChanged);
            // 
            // comboBoxAttributeField
            // 
            this.comboBoxAttributeField.FormattingEnabled = true;
            this.comboBoxAttributeField.Location = new System.Drawing.Point(82, 73);
            this.comboBoxAttributeField.Name = "comboBoxAttributeField";
            this.comboBoxAttributeField.Size = new System.Drawing.Size(237, 21);
            this.comboBoxAttributeField.TabIndex = 4;
            this.comboBoxAttributeField.SelectedIndexChanged += new System.EventHandler(this.comboBoxAttributeField_SelectedIndexChanged);
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.buttonDeleteToleranceAssumption);
            this.groupBox2.Controls.Add(this.buttonNewToleranceAssumption);
            this.groupBox2.Controls.Add(this.listBoxToleranceAssumptions);
            this.groupBox2.Controls.Add(this.groupBoxTolerance);
            this.groupBox2.Location = new System.Drawing.Point(377, 100);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(362, 327);
            this.groupBox2.TabIndex = 3;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Tolerance Assumptions";
            // 
            // buttonDeleteToleranceAssumption
            // 
            this.buttonDeleteToleranceAssumption.Location = new System.Drawing.Point(271, 133);
            this.buttonDeleteToleranceAssumption.Name = "buttonDeleteToleranceAssumption";
            this.buttonDeleteToleranceAssumption.Size = new System.Drawing.Size(75, 23);
            this.buttonDeleteToleranceAssumption.TabIndex = 11;
            this.buttonDeleteToleranceAssumption.Text = "Delete";
            this.buttonDeleteToleranceAssumption.UseVisualStyleBackColor = true;
            this.buttonDeleteToleranceAssumption.Click += new System.EventHandler(this.buttonDeleteToleranceAssumption_Click);
            // 
            // buttonNewToleranceAssumption
            // 
            this.buttonNewToleranceAssumption.Location = new System.Drawing.Point(190, 133);
            this.buttonNewToleranceAssumption.Name = "buttonNewToleranceAssumption";
            this.buttonNewToleranceAssumption.Size = new System.Drawing.Size(75, 23);
            this.buttonNewToleranceAssumption.TabIndex = 10;
            this.buttonNewToleranceAssumption.Text = "New";
            this.buttonNewToleranceAssumption.UseVisualStyleBackColor = true;
            this.buttonNewToleranceAssumption.Click += new System.EventHandler(this.buttonNewToleranceAssumption_Click);
            // 
            // listBoxToleranceAssumptions
            // 
            this.listBoxToleranceAssumptions.FormattingEnabled = true;
            this.listBoxToleranceAssumptions.Location = new System.Drawing.Point(11, 19);
            this.listBoxToleranceAssumptions.Name = "listBoxToleranceAssumptions";
            this.listBoxToleranceAssumptions.Size = new System.Drawing.Size(335, 108);
            this.listBoxToleranceAssumptions.TabIndex = 8;
            this.listBoxToleranceAssumptions.SelectedIndexChanged += new System.EventHandler(this.listBoxToleranceAssumptions_SelectedIndexChanged);
            // 
            // groupBoxTolerance
            // 
            this.groupBoxTolerance.Controls.Add(this.label10);
            this.groupBoxTolerance.Controls.Add(this.label9);
            this.groupBoxTolerance.Controls.Add(this.textBoxToleranceUpper);
            this.groupBoxTolerance.Controls.Add(this.textBoxToleranceLower);
            this.groupBoxTolerance.Controls.Add(this.labelToleranceField);
            this.groupBoxTolerance.Controls.Add(this.labelToleranceSubCategory);
            this.groupBoxTolerance.Controls.Add(this.labelToleranceCategory);
            this.groupBoxTolerance.Controls.Add(this.comboBoxToleranceCategory);
            this.groupBoxTolerance.Controls.Add(this.comboBoxToleranceSubCategory);
            this.groupBoxTolerance.Controls.Add(this.comboBoxToleranceField);
            this.groupBoxTolerance.Location = new System.Drawing.Point(11, 159);
            this.groupBoxTolerance.Name = "groupBoxTolerance";
            this.groupBoxTolerance.Size = new System.Drawing.Size(335, 162);
            this.groupBoxTolerance.TabIndex = 7;
            this.groupBoxTolerance.TabStop = false;
            this.groupBoxTolerance.Text = "Tolerance";
            // 
            // label10
            // 
            this.label10.AutoSize = true;
            this.label10.Location = new System.Drawing.Point(188, 103);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(36, 13);
            this.label10.TabIndex = 14;
            this.label10.Text = "Lower";
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Location = new System.Drawing.Point(39, 103);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(36, 13);
            this.label9.TabIndex = 13;
            this.label9.Text = "Upper";
            // 
            // textBoxToleranceUpper
            // 
            this.textBoxToleranceUpper.Location = new System.Drawing.Point(81, 100);
            this.textBoxToleranceUpper.Name = "textBoxToleranceUpper";
            this.textBoxToleranceUpper.Size = new System.Drawing.Size(92, 20);
            this.textBoxToleranceUpper.TabIndex = 12;
            this.textBoxToleranceUpper.TextChanged += new System.EventHandler(this.textBoxToleranceUpper_TextChanged);
            // 
            // textBoxToleranceLower
            // 
            this.textBoxToleranceLower.Location = new System.Drawing.Point(230, 100);
            this.textBoxToleranceLower.Name = "textBoxToleranceLower";
            this.textBoxToleranceLower.Size = new System.Drawing.Size(88, 20);
            this.textBoxToleranceLower.TabIndex = 11;
            this.textBoxToleranceLower.TextChanged += new System.EventHandler(this.textBoxToleranceLower_TextChanged);
            // 
            // labelToleranceField
            // 
            this.labelToleranceField.AutoSize = true;
            this.labelToleranceField.Location = new System.Drawing.Point(11, 76);
            this.labelToleranceField.Name = "labelToleranceField";
            this.labelToleranceField.Size = new System.Drawing.Size(29, 13);
            this.labelToleranceField.TabIndex = 10;
            this.labelToleranceField.Text = "Field";
            // 
            // labelToleranceSubCategory
            // 
            this.labelToleranceSubCategory.AutoSize = true;
            this.labelToleranceSubCategory.Location = new System.Drawing.Point(9, 49);
            this.labelToleranceSubCategory.Name = "labelToleranceSubCategory";
            this.labelToleranceSubCategory.Size = new System.Drawing.Size(71, 13);
            this.labelToleranceSubCategory.TabIndex = 9;
            this.labelToleranceSubCategory.Text = "Sub Category";
            // 
            // labelToleranceCategory
            // 
            this.labelToleranceCategory.AutoSize = true;
            this.labelToleranceCategory.Location = new System.Drawing.Point(9, 22);
            this.labelToleranceCategory.Name = "labelToleranceCategory";
            this.labelToleranceCategory.Size = new System.Drawing.Size(49, 13);
            this.labelToleranceCategory.TabIndex = 8;
            this.labelToleranceCategory.Text = "Category";
            // 
            // comboBoxToleranceCategory
            // 
            this.comboBoxToleranceCategory.FormattingEnabled = true;
            this.comboBoxToleranceCategory.Location = new System.Drawing.Point(81, 19);
            this.comboBoxToleranceCategory.Name = "comboBoxToleranceCategory";
            this.comboBoxToleranceCategory.Size = new System.Drawing.Size(237, 21);
            this.comboBoxToleranceCategory.TabIndex = 2;
            this.comboBoxToleranceCategory.SelectedIndexChanged += new System.EventHandler(this.comboBoxToleranceCategory_SelectedIndexChanged);
            // 
            // comboBoxToleranceSubCategory
            // 
            this.comboBoxToleranceSubCategory.FormattingEnabled = true;
            this.comboBoxToleranceSubCategory.Location = new System.Drawing.Point(81, 46);
            this.comboBoxToleranceSubCategory.Name = "comboBoxToleranceSubCategory";
            this.comboBoxToleranceSubCategory.Size = new System.Drawing.Size(237, 21);
            this.comboBoxToleranceSubCategory.TabIndex = 3;
            this.comboBoxToleranceSubCategory.SelectedIndexChanged += new System.EventHandler(this.comboBoxToleranceSubCategory_SelectedIndexChanged);
            // 
            // comboBoxToleranceField
            // 
            this.comboBoxToleranceField.FormattingEnabled = true;
            this.comboBoxToleranceField.Location = new System.Drawing.Point(81, 73);
            this.comboBoxToleranceField.Name = "comboBoxToleranceField";
            this.comboBoxToleranceField.Size = new System.Drawing.Size(237, 21);
            this.comboBoxToleranceField.TabIndex = 4;
            this.comboBoxToleranceField.SelectedIndexChanged += new System.EventHandler(this.comboBoxToleranceField_SelectedIndexChanged);
            // 
            // checkBoxMergingOn
            // 
            this.checkBoxMergingOn.AutoSize = true;
            this.checkBoxMergingOn.Location = new System.Drawing.Point(25, 51);
            this.checkBoxMergingOn.Name = "checkBoxMergingOn";
            this.checkBoxMergingOn.Size = new System.Drawing.Size(81, 17);
            this.checkBoxMergingOn.TabIndex = 4;
            this.checkBoxMergingOn.Text = "Merging On";
            this.checkBoxMergingOn.UseVisualStyleBackColor = true;
            // 
            // checkBoxBiasedMerging
            // 
            this.checkBoxBiasedMerging.AutoSize = true;
            this.checkBoxBiasedMerging.Location = new System.Drawing.Point(25, 74);
            this.checkBoxBiasedMerging.Name = "checkBoxBiasedMerging";
            this.checkBoxBiasedMerging.Size = new System.Drawing.Size(99, 17);
            this.checkBoxBiasedMerging.TabIndex = 5;
            this.checkBoxBiasedMerging.Text = "Biased Merging";
            this.checkBoxBiasedMerging.UseVisualStyleBackColor = true;
            // 
            // checkBoxPreInsertion
            // 
            this.checkBoxPreInsertion.AutoSize = true;
            this.checkBoxPreInsertion.Location = new System.Drawing.Point(310, 73);
            this.checkBoxPreInsertion.Name = "checkBoxPreInsertion";
            this.checkBoxPreInsertion.Size = new System.Drawing.Size(85, 17);
            this.checkBoxPreInsertion.TabIndex = 6;
            this.checkBoxPreInsertion.Text = "Pre Insertion";
            this.checkBoxPreInsertion.UseVisualStyleBackColor = true;
            this.checkBoxPreInsertion.Visible = false;
            // 
            // checkBoxNegativeDiffMerging
            // 
            this.checkBoxNegativeDiffMerging.AutoSize = true;
            this.checkBoxNegativeDiffMerging.Location = new System.Drawing.Point(149, 74);
            this.checkBoxNegativeDiffMerging.Name = "checkBoxNegativeDiffMerging";
            this.checkBoxNegativeDiffMerging.Size = new System.Drawing.Size(129, 17);
            this.checkBoxNegativeDiffMerging.TabIndex = 7;
            this.checkBoxNegativeDiffMerging.Text = "Negative Diff Merging";
            this.checkBoxNegativeDiffMerging.UseVisualStyleBackColor = true;
            this.checkBoxNegativeDiffMerging.Visible = false;
            // 
            // textBoxMaxMergeCandidates
            // 
            this.textBoxMaxMergeCandidates.Location = new System.Drawing.Point(647, 74);
            this.textBoxMaxMergeCandidates.Name = "textBoxMaxMergeCandidates";
            this.textBoxMaxMergeCandidates.Size = new System.Drawing.Size(92, 20);
            this.textBoxMaxMergeCandidates.TabIndex = 8;
            // 
            // labelMaxMergeCandidates
            // 
            this.labelMaxMergeCandidates.AutoSize = true;
            this.labelMaxMergeCandidates.Location = new System.Drawing.Point(525, 77);
            this.labelMaxMergeCandidates.Name = "labelMaxMergeCandidates";
            this.labelMaxMergeCandidates.Size = new System.Drawing.Size(116, 13);
            this.labelMaxMergeCandidates.TabIndex = 9;
            this.labelMaxMergeCandidates.Text = "Max Merge Candidates";
            // 
            // checkBoxDeleteZeroAreaSVOs
            // 
            this.checkBoxDeleteZeroAreaSVOs.AutoSize = true;
            this.checkBoxDeleteZeroAreaSVOs.Location = new System.Drawing.Point(149, 51);
            this.checkBoxDeleteZeroAreaSVOs.Name = "checkBoxDeleteZeroAreaSVOs";
            this.checkBoxDeleteZeroAreaSVOs.Size = new System.Drawing.Size(137, 17);
            this.checkBoxDeleteZeroAreaSVOs.TabIndex = 10;
            this.checkBoxDeleteZeroAreaSVOs.Text = "Delete Zero Area SVOs";
            this.checkBoxDeleteZeroAreaSVOs.UseVisualStyleBackColor = true;
            // 
            // labelSmallAreaCriteria
            // 
            this.labelSmallAreaCriteria.AutoSize = true;
            this.labelSmallAreaCriteria.Location = new System.Drawing.Point(549, 49);
            this.labelSmallAreaCriteria.Name = "labelSmallAreaCriteria";
            this.labelSmallAreaCriteria.Size = new System.Drawing.Size(92, 13);
            this.labelSmallAreaCriteria.TabIndex = 12;
            this.labelSmallAreaCriteria.Text = "Small Area Criteria";
            // 
            // textBoxSmallAreaCriteria
            // 
            this.textBoxSmallAreaCriteria.Location = new System.Drawing.Point(647, 46);
            this.textBoxSmallAreaCriteria.Name = "textBoxSmallAreaCriteria";
            this.textBoxSmallAreaCriteria.Size = new System.Drawing.Size(92, 20);
            this.textBoxSmallAreaCriteria.TabIndex = 11;
            // 
            // labelSmallSVOOption
            // 
            this.labelSmallSVOOption.AutoSize = true;
            this.labelSmallSVOOption.Location = new System.Drawing.Point(307, 53);
            this.labelSmallSVOOption.Name = "labelSmallSVOOption";
            this.labelSmallSVOOption.Size = new System.Drawing.Size(91, 13);
            this.labelSmallSVOOption.TabIndex = 14;
            this.labelSmallSVOOption.Text = "Small SVO Option";
            // 
            // comboBoxSmallSVOOption
            // 
            this.comboBoxSmallSVOOption.FormattingEnabled = true;
            this.comboBoxSmallSVOOption.Location = new System.Drawing.Point(404, 47);
            this.comboBoxSmallSVOOption.Name = "comboBoxSmallSVOOption";
            this.comboBoxSmallSVOOption.Size = new System.Drawing.Size(114, 21);
            this.comboBoxSmallSVOOption.TabIndex = 13;
            this.comboBoxSmallSVOOption.SelectedIndexChanged += new System.EventHandler(this.comboBoxSmallSVOOption_SelectedIndexChanged);
            // 
            // buttonSave
            // 
            this.buttonSave.Location = new System.Drawing.Point(660, 427);
            this.buttonSave.Name = "buttonSave";
            this.buttonSave.Size = new System.Drawing.Size(79, 23);
            this.buttonSave.TabIndex = 15;
            this.buttonSave.Text = "Save";
            this.buttonSave.UseVisualStyleBackColor = true;
            this.buttonSave.Click += new System.EventHandler(this.buttonSave_Click);
            // 
            // UserControlMergeComposer
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.buttonSave);
            this.Controls.Add(this.labelSmallSVOOption);
            this.Controls.Add(this.comboBoxSmallSVOOption);
            this.Controls.Add(this.labelSmallAreaCriteria);
            this.Controls.Add(this.textBoxSmallAreaCriteria);
            this.Controls.Add(this.checkBoxDeleteZeroAreaSVOs);
            this.Controls.Add(this.labelMaxMergeCandidates);
            this.Controls.Add(this.textBoxMaxMergeCandidates);
            this.Controls.Add(this.checkBoxNegativeDiffMerging);
            this.Controls.Add(this.checkBoxPreInsertion);
            this.Controls.Add(this.checkBoxBiasedMerging);
            this.Controls.Add(this.checkBoxMergingOn);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.groupBoxAttributeAssumption);
            this.Controls.Add(this.labelCBMRunAssumption);
            this.Controls.Add(this.comboBoxCBMRunAssumption);
            this.Name = "UserControlMergeComposer";
            this.Size = new System.Drawing.Size(751, 466);
            this.groupBoxAttributeAssumption.ResumeLayout(false);
            this.groupBoxAttribute.ResumeLayout(false);
            this.groupBoxAttribute.PerformLayout();
            this.groupBox2.ResumeLayout(false);
            this.groupBoxTolerance.ResumeLayout(false);
            this.groupBoxTolerance.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

    }
}
