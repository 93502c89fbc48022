/*
 * Wraps generated dataset table forms so that adds and updates also record undo entries, and
 * replays those entries in reverse to roll the changes back. Each wrapper calls the
 * GeneratedDataset base method, then pushes an UndoAction onto the current UndoBuffer of the
 * process-wide UndoBufferStack. The UndoAction holds the table, the kind of action and the row's
 * values. UndoBuffer.UndoAllActions pops entries last-in first-out and passes each to the matching
 * form's static UndoAction, which deletes added rows or writes saved values back. A buffer must be
 * pushed onto UndoBufferStack before any wrapper is called, because the wrappers write to
 * CurrentBuffer.
 */
using System;
using System.Collections.Generic;
using System.Collections;
using GeneratedDataset;
using System.Windows.Forms;
namespace GeneratedDataSetWrapper
{
    /// <summary>
    /// Hides the generated form's static AddRow, UpdateRow and UndoAction. Callers that name this
    /// class get undo recording; calls made through the GeneratedDataset class directly record
    /// nothing.
    /// </summary>
    public class StandInitNonForestLookupForm : GeneratedDataset.StandInitNonForestLookupForm
    {
        /// <summary>
        /// The parameters are recorded in declaration order, so position 0 is the assumption ID and
        /// position 1 is the inventory group ID. The AddRow branch of UndoAction reads those two
        /// positions to find the row to delete.
        /// </summary>
        new public static bool AddRow(short StandInitNonForestAssumptionID, short InventoryGroupID, bool IsMappedPreType, int YearsNonForest, int HistoricalForestClassifierSetID, float VFSoilPoolC_AG, float VFSoilPoolC_BG, float FSoilPoolC_AG, float FSoilPoolC_BG, float MSoilPoolC, float SSoilPoolC_AG, float SSoilPoolC_BG, float StemSnagPoolC_SW, float BranchSnagPoolC_SW, float StemSnagPoolC_HW, float BranchSnagPoolC_HW, float BlackCPool, float PSoilPoolC, Int16 UNFCCForestType, bool isKF33, Int32 UNFCCCYear, bool isKF34, Int32 UNFCCProjectType, Int32 projectID, Int16 CreationDisturbance, Int32 YearsSinceLastDist, Int32 YearsSinceLUC, float HW_CoarseRootBiomassCarbon, float HW_FineRootBiomassCarbon, float HW_FoliageBiomassCarbon, float HW_MerchantableBiomassCarbon, float HW_OtherBiomassCarbon, float HW_SubMerchantableBiomassCarbon, float SW_CoarseRootBiomassCarbon, float SW_FineRootBiomassCarbon, float SW_FoliageBiomassCarbon, float SW_MerchantableBiomassCarbon, float SW_OtherBiomassCarbon, float SW_SubMerchantableBiomassCarbon) {
            // The base call runs first. The undo entry is recorded only when it succeeds, so a
            // failed add leaves no AddRow entry.
            bool retval = GeneratedDataset.StandInitNonForestLookupForm.AddRow(StandInitNonForestAssumptionID, InventoryGroupID, IsMappedPreType, YearsNonForest, HistoricalForestClassifierSetID, VFSoilPoolC_AG, VFSoilPoolC_BG, FSoilPoolC_AG, FSoilPoolC_BG, MSoilPoolC, SSoilPoolC_AG, SSoilPoolC_BG, StemSnagPoolC_SW, BranchSnagPoolC_SW, StemSnagPoolC_HW, BranchSnagPoolC_HW, BlackCPool, PSoilPoolC, UNFCCForestType, isKF33, UNFCCCYear, isKF34, UNFCCProjectType, projectID, CreationDisturbance, YearsSinceLastDist, YearsSinceLUC, HW_CoarseRootBiomassCarbon, HW_FineRootBiomassCarbon, HW_FoliageBiomassCarbon, HW_MerchantableBiomassCarbon, HW_OtherBiomassCarbon, HW_SubMerchantableBiomassCarbon, SW_CoarseRootBiomassCarbon, SW_FineRootBiomassCarbon, SW_FoliageBiomassCarbon, SW_MerchantableBiomassCarbon, SW_OtherBiomassCarbon, SW_SubMerchantableBiomassCarbon);
            if (retval)
                UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.StandInitNonForestLookup, ActionType.AddRow, StandInitNonForestAssumptionID, InventoryGroupID, IsMappedPreType, YearsNonForest, HistoricalForestClassifierSetID, VFSoilPoolC_AG, VFSoilPoolC_BG, FSoilPoolC_AG, FSoilPoolC_BG, MSoilPoolC, SSoilPoolC_AG, SSoilPoolC_BG, StemSnagPoolC_SW, BranchSnagPoolC_SW, StemSnagPoolC_HW, BranchSnagPoolC_HW, BlackCPool, PSoilPoolC, UNFCCForestType, isKF33, UNFCCCYear, isKF34, UNFCCProjectType, projectID, CreationDisturbance, YearsSinceLastDist, YearsSinceLUC, HW_CoarseRootBiomassCarbon, HW_FineRootBiomassCarbon, HW_FoliageBiomassCarbon, HW_MerchantableBiomassCarbon, HW_OtherBiomassCarbon, HW_SubMerchantableBiomassCarbon, SW_CoarseRootBiomassCarbon, SW_FineRootBiomassCarbon, SW_FoliageBiomassCarbon, SW_MerchantableBiomassCarbon, SW_OtherBiomassCarbon, SW_SubMerchantableBiomassCarbon));
            return retval;
        }
        /// <summary>
        /// Finds the row by its composite key (inventory group, assumption ID). It saves the row's
        /// current values as an undo entry and then overwrites every column with the arguments.
        /// Afterwards it asks the form instance to update its data set.
        /// </summary>
        new public static bool UpdateRow(short StandInitNonForestAssumptionID, short InventoryGroupID, bool IsMappedPreType, int YearsNonForest, int HistoricalForestClassifierSetID, float VFSoilPoolC_AG, float VFSoilPoolC_BG, float FSoilPoolC_AG, float FSoilPoolC_BG, float MSoilPoolC, float SSoilPoolC_AG, float SSoilPoolC_BG, float StemSnagPoolC_SW, float BranchSnagPoolC_SW, float StemSnagPoolC_HW, float BranchSnagPoolC_HW, float BlackCPool, float PSoilPoolC, Int16 UNFCCForestType, bool isKF33, Int32 UNFCCCYear, bool isKF34, Int32 UNFCCProjectType, Int32 projectID, Int16 CreationDisturbance, Int32 YearsSinceLastDist, Int32 YearsSinceLUC, float HW_CoarseRootBiomassCarbon, float HW_FineRootBiomassCarbon, float HW_FoliageBiomassCarbon, float HW_MerchantableBiomassCarbon, float HW_OtherBiomassCarbon, float HW_SubMerchantableBiomassCarbon, float SW_CoarseRootBiomassCarbon, float SW_FineRootBiomassCarbon, float SW_FoliageBiomassCarbon, float SW_MerchantableBiomassCarbon, float SW_OtherBiomassCarbon, float SW_SubMerchantableBiomassCarbon)
        {
            bool retVal = false;
            // The lookup takes the inventory group ID first and the assumption ID second, which is
            // the reverse of this method's parameter order.
            GeneratedDataset.StandInitNonForestLookupData.tblStandInitNonForestLookupRow Row = GeneratedDataset.StandInitNonForestLookupForm.Table.FindByInventoryGroupIDStandInitNonForestAssumptionID(InventoryGroupID, StandInitNonForestAssumptionID);
            if (Row != null)
            {

                // The old values are captured before any assignment, so the entry holds the state
                // before the update and undo can restore it. The values use the same order as
                // AddRow's parameters, so one index map serves both action types.
                UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.StandInitNonForestLookup, ActionType.UpdateRow, Row.StandInitNonForestAssumptionID, Row.InventoryGroupID, Row.IsMappedPreType, Row.YearsNonForest, Row.HistoricalForestClassifierSetID, Row.VFSoilPoolC_AG, Row.VFSoilPoolC_BG, Row.FSoilPoolC_AG, Row.FSoilPoolC_BG, Row.MSoilPoolC, Row.SSoilPoolC_AG, Row.SSoilPoolC_BG, Row.StemSnagPoolC_SW, Row.BranchSnagPoolC_SW, Row.StemSnagPoolC_HW, Row.BranchSnagPoolC_HW, Row.BlackCPool, Row.PSoilPoolC, Row.UNFCCForestType, Row.isKF33, Row.UNFCCCYear, Row.isKF34, Row.UNFCCProjectType, Row.projectID, Row.CreationDisturbance, Row.YearsSinceLastDist, Row.YearsSinceLUC, Row.HW_CoarseRootBiomassCarbon, Row.HW_FineRootBiomassCarbon, Row.HW_FoliageBiomassCarbon, Row.HW_MerchantableBiomassCarbon, Row.HW_OtherBiomassCarbon, Row.HW_SubMerchantableBiomassCarbon, Row.SW_CoarseRootBiomassCarbon, Row.SW_FineRootBiomassCarbon, Row.SW_FoliageBiomassCarbon, Row.SW_MerchantableBiomassCarbon, Row.SW_OtherBiomassCarbon, Row.SW_SubMerchantableBiomassCarbon));
                // The key columns are assigned too. They receive the same values that were used to
                // find the row, so the row keeps its identity.
                Row.StandInitNonForestAssumptionID = StandInitNonForestAssumptionID;
                Row.InventoryGroupID = InventoryGroupID;
                Row.IsMappedPreType = IsMappedPreType;
                Row.YearsNonForest = YearsNonForest;
                Row.HistoricalForestClassifierSetID = HistoricalForestClassifierSetID;
                Row.VFSoilPoolC_AG = VFSoilPoolC_AG;
                Row.VFSoilPoolC_BG = VFSoilPoolC_BG;
                Row.FSoilPoolC_AG = FSoilPoolC_AG;
                Row.FSoilPoolC_BG = FSoilPoolC_BG;
                Row.MSoilPoolC = MSoilPoolC;
                Row.SSoilPoolC_AG = SSoilPoolC_AG;
                Row.SSoilPoolC_BG = SSoilPoolC_BG;
                Row.StemSnagPoolC_SW = StemSnagPoolC_SW;
                Row.BranchSnagPoolC_SW = BranchSnagPoolC_SW;
                Row.StemSnagPoolC_HW = StemSnagPoolC_HW;
                Row.BranchSnagPoolC_HW = BranchSnagPoolC_HW;
                Row.BlackCPool = BlackCPool;
                Row.PSoilPoolC = PSoilPoolC;
                Row.UNFCCForestType = UNFCCForestType;
                Row.isKF33 = isKF33;
                Row.UNFCCCYear = UNFCCCYear;
                Row.isKF34 = isKF34;
                Row.UNFCCProjectType = UNFCCProjectType;
                Row.projectID = projectID;
                Row.CreationDisturbance = CreationDisturbance;
                Row.YearsSinceLastDist = YearsSinceLastDist;
                Row.YearsSinceLUC = YearsSinceLUC;
                Row.HW_CoarseRootBiomassCarbon = HW_CoarseRootBiomassCarbon;
                Row.HW_FineRootBiomassCarbon = HW_FineRootBiomassCarbon;
                Row.HW_FoliageBiomassCarbon = HW_FoliageBiomassCarbon;
                Row.HW_MerchantableBiomassCarbon = HW_MerchantableBiomassCarbon;
                Row.HW_OtherBiomassCarbon = HW_OtherBiomassCarbon;
                Row.HW_SubMerchantableBiomassCarbon = HW_SubMerchantableBiomassCarbon;
                Row.SW_CoarseRootBiomassCarbon = SW_CoarseRootBiomassCarbon;
                Row.SW_FineRootBiomassCarbon = SW_FineRootBiomassCarbon;
                Row.SW_FoliageBiomassCarbon = SW_FoliageBiomassCarbon;
                Row.SW_MerchantableBiomassCarbon = SW_MerchantableBiomassCarbon;
                Row.SW_OtherBiomassCarbon = SW_OtherBiomassCarbon;
                Row.SW_SubMerchantableBiomassCarbon = SW_SubMerchantableBiomassCarbon;

            }
            // Runs after the if block, so the data set update is requested whether or not a row
            // matched the key.
            GeneratedDataset.StandInitNonForestLookupForm.GetInstance.UpdateDataSet();
            retVal = true;
            return retVal;
        }
        /// <summary>
        /// Reverses a single recorded change for this table. UndoBuffer.UndoAllActions calls it
        /// after routing an entry here by its AffectedTable.
        /// </summary>
        new public static void UndoAction(UndoAction Action)
        {
            switch (Action.Actiontype)
            {
                case ActionType.AddRow:
                    // An AddRow entry stores the IDs as boxed shorts, so they unbox directly to
                    // Int16. The inventory group ID at index 1 is passed first to match the delete
                    // method's key order, with the assumption ID at index 0 second.
                    GeneratedDataset.StandInitNonForestLookupForm.DeleteRow((Int16)Action.Parameters[1], (Int16)Action.Parameters[0]);
                    break;
                case ActionType.UpdateRow:
                    // Calls the GeneratedDataset UpdateRow rather than this class's version, so
                    // restoring the old values does not record another entry in the wrapper's undo
                    // buffer. Indices 0 to 38 follow the order written by UpdateRow: for example,
                    // index 2 is IsMappedPreType and index 18 is UNFCCForestType.
                    GeneratedDataset.StandInitNonForestLookupForm.UpdateRow((Int16)Action.Parameters[0], (Int16)Action.Parameters[1], Convert.ToBoolean(Action.Parameters[2]), Convert.ToInt32(Action.Parameters[3]), Convert.ToInt32(Action.Parameters[4]), Convert.ToSingle(Action.Parameters[5]), Convert.ToSingle(Action.Parameters[6]), Convert.ToSingle(Action.Parameters[7]), Convert.ToSingle(Action.Parameters[8]), Convert.ToSingle(Action.Parameters[9]), Convert.ToSingle(Action.Parameters[10]), Convert.ToSingle(Action.Parameters[11]), Convert.ToSingle(Action.Parameters[12]), Convert.ToSingle(Action.Parameters[13]), Convert.ToSingle(Action.Parameters[14]), Convert.ToSingle(Action.Parameters[15]), Convert.ToSingle(Action.Parameters[16]), Convert.ToSingle(Action.Parameters[17]), Convert.ToInt16(Action.Parameters[18]), Convert.ToBoolean(Action.Parameters[19]), Convert.ToInt32(Action.Parameters[20]), Convert.ToBoolean(Action.Parameters[21]), Convert.ToInt32(Action.Parameters[22]), Convert.ToInt32(Action.Parameters[23]), Convert.ToInt16(Action.Parameters[24]), Convert.ToInt32(Action.Parameters[25]), Convert.ToInt32(Action.Parameters[26]), Convert.ToSingle(Action.Parameters[27]), Convert.ToSingle(Action.Parameters[28]), Convert.ToSingle(Action.Parameters[29]), Convert.ToSingle(Action.Parameters[30]), Convert.ToSingle(Action.Parameters[31]), Convert.ToSingle(Action.Parameters[32]), Convert.ToSingle(Action.Parameters[33]), Convert.ToSingle(Action.Parameters[34]), Convert.ToSingle(Action.Parameters[35]), Convert.ToSingle(Action.Parameters[36]), Convert.ToSingle(Action.Parameters[37]), Convert.ToSingle(Action.Parameters[38]));
                    break;
                // Any other action type, such as DeleteRow, is ignored for this table.
                default:
                    break;
            }
        }
    }
    /// <summary>
    /// Exposes the generated data type in this namespace with no added members.
    /// </summary>
    public class StandInitNonForestLookupData : GeneratedDataset.StandInitNonForestLookupData
    {
    }

    /// <summary>
    /// Records undo entries for added growth scenario rows and undoes them by deleting the row.
    /// </summary>
    public class SPUGroupGrowthScenarioForm : GeneratedDataset.SPUGroupGrowthScenarioForm
    {
        /// <summary>
        /// The ID is passed by ref, and the undo entry is built after the base call. The entry
        /// therefore holds whatever ID the base call left in the variable, which is the value the
        /// undo step deletes by.
        /// </summary>
        new public static bool AddRow(ref Int16 SPUGroupGrowthScenarioID, string Name, string Description, Int16 SPUGroupID)
        {
            bool retval = GeneratedDataset.SPUGroupGrowthScenarioForm.AddRow(ref SPUGroupGrowthScenarioID, Name, Description, SPUGroupID);
            if (retval) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.SPUGroupGrowthScenario, ActionType.AddRow, SPUGroupGrowthScenarioID, Name, Description, SPUGroupID));
            return retval;
        }
        new public static void UndoAction(UndoAction Action)
        {
            switch (Action.Actiontype)
            {

                case ActionType.AddRow:
                    // Convert.ToInt16 turns the boxed value at index 0 back into the short ID
                    // recorded by AddRow.
                    GeneratedDataset.SPUGroupGrowthScenarioForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]));
                    break;
                // Only adds are recorded for this table, so other action types do nothing.
                default:
                    break;
            }
        }


    }

    public class SPUGroupGrowthScenarioData : GeneratedDataset.SPUGroupGrowthScenarioData
    {
    }

    /// <summary>
    /// A single recorded change. The AffectedTable selects which form undoes it, the ActionType
    /// selects the branch in that form, and Parameters carries the values in the order the form's
    /// undo branch expects.
    /// </summary>
    public class UndoAction
    {
        public AffectedTable Table;
        public ActionType Actiontype;
        public List<object> Parameters;
        /// <summary>
        /// The params values are copied one by one into a new list, so later changes to the
        /// caller's array do not affect the stored entry. With no extra arguments, Parameters is an
        /// empty list rather than null.
        /// </summary>
        public UndoAction(AffectedTable Table, ActionType Action, params object[] parameters)
        {
            this.Table = Table;
            this.Actiontype = Action;
            Parameters = new List<object>();
            foreach (object para in parameters)
                Parameters.Add(para);
        }
        public override string ToString()
        {
            string s;
            s = Parameters + " ";
            return Table + " " + Actiontype + " " + s;
        }
    }

    /// <summary>
    /// A process-wide stack of undo buffers that also tracks one buffer as current, so that wrapper
    /// methods can record entries without having a buffer passed to them.
    /// </summary>
    public class UndoBufferStack : Stack<UndoBuffer>
    {
        /// <summary>
        /// A shared lock object that serialises the lazy creation of the single instance.
        /// </summary>
        private static readonly Object padlock = new Object();

        private static UndoBufferStack stack=null;
        public static UndoBufferStack Stack
        {
            get
            {
                // The lock covers only the null check and the creation, so concurrent first
                // callers get the same instance. Push, Pop and the buffers themselves are not
                // locked.
                lock (padlock)
                {
                    if (stack == null)
                        stack = new UndoBufferStack();
                    return stack;
                }
            }
        }

        /// <summary>
        /// Set by every push and pop through this class. It stays null until the first buffer is
        /// pushed, so recording an entry before that point dereferences null.
        /// </summary>
        private UndoBuffer currentbuffer;

        /// <summary>
        /// Hides Stack.Pop instead of overriding it, because Stack's members are not virtual. A
        /// call made through a Stack&lt;UndoBuffer&gt; reference skips the currentbuffer update.
        /// </summary>
        new public UndoBuffer Pop()
        {
            // After a pop, the current buffer is the buffer just removed, not the new top of the
            // stack. For example, after pushing A then B and popping, CurrentBuffer is B.
            currentbuffer = base.Pop();
            return currentbuffer;
        }
        /// <summary>
        /// Makes the pushed buffer current, so entries recorded after this point go into it.
        /// </summary>
        new public void Push(UndoBuffer item)
        {
            currentbuffer = item;
            base.Push(currentbuffer);
        }
        /// <summary>
        /// Sets currentbuffer itself and then calls Push, which sets it to the same buffer again.
        /// The result is the same as calling Push directly.
        /// </summary>
        public void PushUndoBuffer(UndoBuffer buffer)
        {
            currentbuffer = buffer;
            Push(buffer);
        }
        /// <summary>
        /// Calls the hiding Pop, so the buffer returned is also the one left in CurrentBuffer.
        /// </summary>
        public UndoBuffer PopUndoBuffer()
        {
            currentbuffer = Pop();
            return currentbuffer;
        }
        public UndoBuffer CurrentBuffer
        {
            get { return currentbuffer; }
        }
    }

    /// <summary>
    /// Holds the undo entries for one unit of work as a stack, so they are replayed in the reverse
    /// of the order they were recorded.
    /// </summary>
    public class UndoBuffer
    {
        /// <summary>
        /// Stack order matters for related entries. If a row is added and then updated, the update
        /// is undone first and the add after it.
        /// </summary>
        private Stack<UndoAction> Buffer = new Stack<UndoAction>();
        public void AddItem(UndoAction Item)
        {
            Buffer.Push(Item);
        }

        /// <summary>
        /// Drains the buffer completely and routes each entry by its table to that form's static
        /// UndoAction. When it returns normally, the buffer is empty and can be reused.
        /// </summary>
        public void UndoAllActions()
        {
            while (Buffer.Count != 0)
            {
                // Each entry is removed before it is dispatched. If a dispatch throws, the loop
                // stops and the entries still below it stay in the buffer.
                UndoAction Action = Buffer.Pop();
                switch (Action.Table)
                {
                    case AffectedTable.AdminBoundary:
                        AdminBoundaryForm.UndoAction(Action);
                        break;
                    case AffectedTable.AfforestationPreType:
                        AfforestationPreTypeForm.UndoAction(Action);
                        break;
                    case AffectedTable.AgeClass:
                        AgeClassForm.UndoAction(Action);
                        break;
                    case AffectedTable.AgeClassLookup:
                        AgeClassLookupForm.UndoAction(Action);
                        break;
                    case AffectedTable.BiomassToCarbon:
                        BiomassToCarbonForm.UndoAction(Action);
                        break;
                    case AffectedTable.BioTotalStemwoodForestTypeDefault:
                        throw new NotImplementedException(); 
                    case AffectedTable.BioTotalStemwood:
                        BioTotalStemwoodForm.UndoAction(Action);
                        break;
                    case AffectedTable.BioTotalStemwoodGenusDefault:
                        throw new NotImplementedException();
                    case AffectedTable.BioTotalStemwoodSpeciesTypeDefault:
                        throw new NotImplementedException();     
                    case AffectedTable.ClassifierSets:
                        ClassifierSetsForm.UndoAction(Action);
                        break;
                    case AffectedTable.ClassifierSetValue:
                        ClassifierSetValueForm.UndoAction(Action);
                        break;
                    case AffectedTable.Classifiers:
                        ClassifiersForm.UndoAction(Action);
                        break;
                    case AffectedTable.ClassifierValues:
                        ClassifierValuesForm.UndoAction(Action);
                        break;
                    case AffectedTable.ClimateEffects:
                        ClimateEffectsForm.UndoAction(Action);
                        break;
                    case AffectedTable.Climate:
                        ClimateForm.UndoAction(Action);
                        break;
                    case AffectedTable.DisturbanceEvent:
                        DisturbanceEventForm.UndoAction(Action);
                        break;
                    case AffectedTable.DisturbanceGroupScenario:
                        DisturbanceGroupScenarioForm.UndoAction(Action);
                        break;
                    case AffectedTable.DisturbanceType:
                        DisturbanceTypeForm.UndoAction(Action);
                        break;
                    case AffectedTable.DMAssociation:
                        DMAssociationForm.UndoAction(Action);
                        break;
                    case AffectedTable.DMForm:
                        DMForm.UndoAction(Action);
                        break;
                    case AffectedTable.DMValuesLookup:
                        DMValuesLookupForm.UndoAction(Action);
                        break;
                    case AffectedTable.DOMParameters:
                        DOMParametersForm.UndoAction(Action);
                        break;
                    case AffectedTable.EcoBoundary:
                        EcoBoundaryForm.UndoAction(Action);
                        break;
                    case AffectedTable.GCAssociation:
                        GCAssociationForm.UndoAction(Action);
                        break;
                    case AffectedTable.GC:
                        GCForm.UndoAction(Action);
                        break;
                    case AffectedTable.GCGroup:
                        GCGroupForm.UndoAction(Action);
                        break;
                    case AffectedTable.GCGroupLookup:
                        GCGroupLookupForm.UndoAction(Action);
                        break;
                    case AffectedTable.GCSpecies:
                        GCSpeciesForm.UndoAction(Action);
                        break;
                    case AffectedTable.Inventory:
                        InventoryForm.UndoAction(Action);
                        break;
                    case AffectedTable.InventoryGroup:
                        InventoryGroupForm.UndoAction(Action);
                        break;
                    case AffectedTable.InventoryGroupLookup:
                        InventoryGroupLookupForm.UndoAction(Action);
                        break;
                    case AffectedTable.Peat:
                        PeatForm.UndoAction(Action);
                        break;
                    case AffectedTable.RandomSeed:
                        RandomSeedForm.UndoAction(Action);
                        break;
                    case AffectedTable.RunTable:
                        RunTableForm.UndoAction(Action);
                        break;
                    case AffectedTable.RunBiomassConversionScenario:
                        RunBiomassConversionScenarioForm.UndoAction(Action);
                        break;
                    case AffectedTable.RunBiomassTurnoverScenario:
                        RunBiomassTurnoverScenarioForm.UndoAction(Action);
                        break;
                    case AffectedTable.RunBiomassTurnoverScenarioLookup:
                        RunBiomassTurnoverScenarioLookupForm.UndoAction(Action);
                        break;
                    case AffectedTable.RunClimateScenario:
                        RunClimateScenarioForm.UndoAction(Action);
                        break;
                    case AffectedTable.RunClimateScenarioLookup:
                        RunClimateScenarioLookupForm.UndoAction(Action);
                        break;
                    case AffectedTable.RunDistMultScenario:
                        RunDistMultScenarioForm.UndoAction(Action);
                        break;
                    case AffectedTable.RunDistMultScenarioLookup:
                        RunDistMultScenarioLookupForm.UndoAction(Action);
                        break;
                    case AffectedTable.RunDisturbanceScenario:
                        RunDisturbanceScenarioForm.UndoAction(Action);
                        break;
                    case AffectedTable.RunDisturbanceScenarioLookup:
                        RunDisturbanceScenarioLookupForm.UndoAction(Action);
                        break;
                    case AffectedTable.RunDMScenario:
                        RunDMScenarioForm.UndoAction(Action);
                        break;
                    case AffectedTable.RunDMScenarioLookup:
                        RunDMScenarioLookupForm.UndoAction(Action);
                        break;
                    case AffectedTable.RunDOMTurnoverScenario:
                        RunDOMTurnoverScenarioForm.UndoAction(Action);
                        break;
                    case AffectedTable.RunDOMTurnoverScenarioLookup:
                        RunDOMTurnoverScenarioLookupForm.UndoAction(Action);
                        break;
                    case AffectedTable.RunGrowthMultScenario:
                        RunGrowthMultScenarioForm.UndoAction(Action);
                        break;
                    case AffectedTable.RunGrowthMultScenarioLookup:
                        RunGrowthMultScenarioLookupForm.UndoAction(Action);
                        break;
                    case AffectedTable.RunGrowthScenario:
                        RunGrowthScenarioForm.UndoAction(Action);
                        break;
                    case AffectedTable.RunGrowthScenarioLookup:
                        RunGrowthScenarioLookupForm.UndoAction(Action);
                        break;
                    case AffectedTable.RunGrowthTopStumpProportion:
                        RunGrowthTopStumpProportionForm.UndoAction(Action);
                        break;
                    case AffectedTable.RunTableDetails:
                        RunTableDetailsForm.UndoAction(Action);
                        break;
                    case AffectedTable.SimulationAssumption:
                        SimulationAssumptionForm.UndoAction(Action);
                        break;
                    case AffectedTable.SpeciesType:
                        SpeciesTypeForm.UndoAction(Action);
                        break;
                    case AffectedTable.SPU:
                        SPUForm.UndoAction(Action);
                        break;
                    case AffectedTable.SPUGroupClimateScenario:
                        SPUGroupClimateScenarioForm.UndoAction(Action);
                        break;
                    case AffectedTable.SPUGroupDMScenario:
                        SPUGroupDMScenarioForm.UndoAction(Action);
                        break;
                    case AffectedTable.SPUGroup:
                        SPUGroupForm.UndoAction(Action);
                        break;
                    case AffectedTable.SPUGroupGrowthScenario:
                        SPUGroupGrowthScenarioForm.UndoAction(Action);
                        break;
                    case AffectedTable.SPUGroupLookup:
                        SPUGroupLookupForm.UndoAction(Action);
                        break;
                    case AffectedTable.SPUGroupTRScenario:
                        SPUGroupTRScenarioForm.UndoAction(Action);
                        break;
                    case AffectedTable.SPUGroupTRScenarioLookup:
                        SPUGroupTRScenarioLookupForm.UndoAction(Action);
                        break;
                    case AffectedTable.StandInitDistScenario:
                        StandInitDistScenarioForm.UndoAction(Action);
                        break;
                    case AffectedTable.StandInitDistScenarioLookup:
                        StandInitDistScenarioLookupForm.UndoAction(Action);
                        break;
                    case AffectedTable.StandInitHistoricGCScenario:
                        StandInitHistoricGCScenarioForm.UndoAction(Action);
                        break;
                    case AffectedTable.StandInitHistoricGCLookup:
                        StandInitHistoricGCLookupForm.UndoAction(Action);
                        break;
                    case AffectedTable.StandInitialization:
                        StandInitializationForm.UndoAction(Action);
                        break;
                    case AffectedTable.StandInitNonForestScenario:
                        StandInitNonForestScenarioForm.UndoAction(Action);
                        break;
                    case AffectedTable.StandInitNonForestLookup:
                        StandInitNonForestLookupForm.UndoAction(Action);
                        break;
                    case AffectedTable.TransitionRuleOptions:
                        TransitionRuleOptionsForm.UndoAction(Action);
                        break;
                    case AffectedTable.TransitionRuleOptionsLookup:
                        TransitionRuleOptionsLookupForm.UndoAction(Action);
                        break;
                    case AffectedTable.YieldLookup:
                        YieldLookupForm.UndoAction(Action);
                        break;
                    // These two tables have cases with no action, so their entries are dropped
                    // without effect.
                    case AffectedTable.QryDistEventsAndTransitionsSummary:
                        break;
                    case AffectedTable.SoilPools:
                        break;
                    // Any AffectedTable value without its own case raises an exception. A new
                    // table value therefore needs a case here before its entries can be undone.
                    default:
                        throw new Exception("missing enum value");
                }
            }
        
        }
    }

    /// <summary>
    /// Records undo entries for added inventory groups and undoes them by deleting the group.
    /// </summary>
    public class InventoryGroupForm : GeneratedDataset.InventoryGroupForm
    {
        new public static bool AddRow(ref Int16 InventoryGroupID, string InventoryGroupName)
        {
            bool retval = GeneratedDataset.InventoryGroupForm.AddRow(ref InventoryGroupID, InventoryGroupName);
            // The entry is built after the base call, so it holds the ID left in the ref variable
            // by that call. Index 0 of the entry is that ID.
            if (retval) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.InventoryGroup, ActionType.AddRow, InventoryGroupID, InventoryGroupName));
            return retval;
        }
        new public static void UndoAction(UndoAction Action)
        {
            switch (Action.Actiontype)
            {

                case ActionType.AddRow:
                    // Only the ID at index 0 is needed to reverse the add. The recorded name is
                    // not read here.
                    GeneratedDataset.InventoryGroupForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]));
                    break;
                default:
                    break;
            }
        }
    }

    public class InventoryGroupData : GeneratedDataset.InventoryGroupData
    {

    }

    /// <summary>
    /// Adds classifier sets by name and reuses an existing set when the name is already defined. It
    /// records an undo entry only when a new set is created.
    /// </summary>
    public class ClassifierSetsForm : GeneratedDataset.ClassifierSetsForm
    {
        /// <summary>
        /// If the name exists, its ID is returned at once, with no new row, no undo entry and no
        /// data set update. Otherwise it takes the next index from the table, adds the row, records
        /// the undo entry, saves the set table, then adds the set's values and saves the value
        /// table.
        /// </summary>
        private static Int32 AddRow(string name, bool  hasGrowthCurve)
        {
          int classifierSetID=-9;
          if(IsClassifierSetDefined(name,ref classifierSetID))
            return classifierSetID;
            // The next index is cast to short before it is stored, which matches the short passed
            // to AddClassifierSetValues below.
            classifierSetID = (short)Utilities.GetNextIndex(ClassifierSetsForm.Table);
            GeneratedDataset.ClassifierSetsForm.Table.AddtblClassifierSetsRow(classifierSetID,hasGrowthCurve,name);
            UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.ClassifierSets, ActionType.AddRow, classifierSetID,  hasGrowthCurve,name));
            GeneratedDataset.ClassifierSetsForm.GetInstance.UpdateDataSet();
            // The values are added only after the set row has been added and its table updated.
            // Both tables are then updated, in that order.
            ClassifierSetValueForm.AddClassifierSetValues((short)classifierSetID,name);
            GeneratedDataset.ClassifierSetValueForm.GetInstance.UpdateDataSet();
            return classifierSetID;

        }
        /// <summary>
        /// The public entry point to the private AddRow. It returns the ID of the existing or new
        /// set, and the caller cannot tell which case occurred.
        /// </summary>
        public static int AddClassifierSet(string name, bool hasGrowthCurve)
        {
            return AddRow(name, hasGrowthCurve);
        }

        /// <summary>
        /// Scans the rows in table order and stops at the first row whose Name equals the argument
        /// under ordinal, case-sensitive string equality. The ref ID is written only on a match; on
        /// an empty table or when there is no match, it keeps the caller's value and the method
        /// returns false.
        /// </summary>
        private static bool IsClassifierSetDefined(string name, ref int classifierSetID)
        {
            bool found = false;
            foreach(ClassifierSetsData.tblClassifierSetsRow row in ClassifierSetsForm.Table.Rows)
            {
                if(row.Name==name)
                {
                    found=true;
                    classifierSetID = row.ClassifierSetID;
                    return found;
                }
            }
            return found;
        }
        /// <summary>
        /// Follows the same steps as AddRow, but reports through ForestTypeNameFound whether the
        /// name already existed. When it is true, the returned ID belongs to the existing set and
        /// nothing was added or recorded.
        /// </summary>
        public static Int32 AddClassifierSetWithCheckDupicalte(string name, bool hasGrowthCurve, ref bool ForestTypeNameFound)
        {
            // This starting value is returned only if it is overwritten. A match writes the found
            // ID, and the not-found path assigns a new index.
            int classifierSetID = 0;
            ForestTypeNameFound = IsClassifierSetDefined(name,ref classifierSetID);
            if(ForestTypeNameFound)
            return classifierSetID;
            
            classifierSetID = (short)Utilities.GetNextIndex(ClassifierSetsForm.Table);
            GeneratedDataset.ClassifierSetsForm.Table.AddtblClassifierSetsRow(classifierSetID, hasGrowthCurve, name);
            UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.ClassifierSets, ActionType.AddRow, classifierSetID, hasGrowthCurve, name));
            GeneratedDataset.ClassifierSetsForm.GetInstance.UpdateDataSet();

            ClassifierSetValueForm.AddClassifierSetValues((short)classifierSetID,name);
            GeneratedDataset.ClassifierSetValueForm.GetInstance.UpdateDataSet();
            return classifierSetID;
        }

        /// <summary>
        /// Reverses recorded classifier set changes. Only adds are acted on: update and delete
        /// entries fall through to a break and change nothing.
        /// </summary>
        new public static void UndoAction(UndoAction Action)
        {
            switch (Action.Actiontype)
            {

                case ActionType.AddRow:
                    {
                        // AddRow recorded the ID as an int, so it is converted to Int16 and
                        // widened back to int for DeleteRow. The flag and name recorded at indices
                        // 1 and 2 are not used.
                        GeneratedDataset.ClassifierSetsForm.DeleteRow((int)Convert.ToInt16(Action.Parameters[0]));
                    }
                    break;

                case ActionType.UpdateRow:
                case ActionType.DeleteRow:

                    break;

                default:
                    break;
            }
        }

    }
}
