/*
 * Wraps the generated dataset form classes so that adding, updating or deleting a row also pushes
 * an UndoAction onto UndoBufferStack.Stack.CurrentBuffer, which every wrapper shares. Each record
 * holds the affected table, the action type and a positional Parameters array. Each wrapper's
 * static UndoAction method reverses such a record by switching on Actiontype and reading the
 * Parameters by index, so the order written when recording is the contract between the two halves.
 * Writes go through the generated type's own methods or typed tables, and most paths end with
 * GetInstance.UpdateDataSet to persist the change. Classes with empty bodies add nothing to their
 * generated base.
 */
using System;
using System.Collections;
using System.Data;
using System.Windows.Forms;
using GeneratedDataset;

namespace GeneratedDataSetWrapper {
    public class AdminBoundaryForm : GeneratedDataset.AdminBoundaryForm {
        /// <summary>
        /// Because of `new`, this hides the base AddRow rather than overriding it, so only calls
        /// made through this wrapper type record an undo entry. The base call assigns
        /// AdminBoundaryID through the ref parameter, and the entry is built afterwards so that it
        /// holds the new key. Unlike the other AddRow wrappers in this namespace, the entry is
        /// added without checking returnVal.
        /// </summary>
        public static new bool AddRow(ref short AdminBoundaryID, string AdminBoundaryName, short DefaultAdminBoundaryID) {
            bool returnVal = GeneratedDataset.AdminBoundaryForm.AddRow(ref AdminBoundaryID, AdminBoundaryName, DefaultAdminBoundaryID);
            UndoAction undoItem = new UndoAction(AffectedTable.tblAdminBoundary, ActionType.AddRow, new object[]{ AdminBoundaryID, AdminBoundaryName, DefaultAdminBoundaryID });
            UndoBufferStack.Stack.CurrentBuffer.AddItem(undoItem);
            return returnVal;
        }

        /// <summary>
        /// Handles only AddRow records; an action of any other type matches no case and nothing
        /// happens.
        /// </summary>
        public static void UndoAction(UndoAction Action) {
            switch (Action.Actiontype) {
                case ActionType.AddRow:
                    // Parameters[0] is the key captured after the base AddRow, so the undo deletes
                    // exactly the row that call created.
                    AdminBoundaryForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]));
                    break;
            }
        }
    }

    /// <summary>
    /// Keeps volume values per species and age, adding and removing them in batches, one undo entry
    /// per row.
    /// </summary>
    public class YieldLookupForm : GeneratedDataset.YieldLookupForm {
        /// <summary>
        /// Copies each row of a table with Age, GCSpeciesID and Volume columns into the lookup
        /// table. For example, a row with Age "10", GCSpeciesID "3" and Volume "42.5" becomes
        /// lookup row (10, 3, 42.5) plus an AddRow record {10, 3, 42.5}.
        /// </summary>
        public static new bool AddRows(DataTable GCSpeciesAgeVolume) {
            bool returnVal = false;
            short age = 0;
            int species = 0;
            float volume = 0;
            foreach (DataRow row in GCSpeciesAgeVolume.Rows) {
                // Each column is read through ToString and parsed, with Volume in the current
                // culture's number format. A row that fails any one parse, such as Age "abc", is
                // skipped and gets neither a lookup row nor an undo entry.
                if (short.TryParse(row["Age"].ToString(), out age) && int.TryParse(row["GCSpeciesID"].ToString(), out species) && float.TryParse(row["Volume"].ToString(), out volume)) {
                    GeneratedDataset.YieldLookupForm.Table.AddtblYieldLookupRow(age, species, volume);
                    UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblYieldLookup, ActionType.AddRow,
                        new object[]{age, species, volume}));
                }
            }
            // One save covers the whole batch. The method returns true even when the input table
            // is empty or every row was skipped.
            YieldLookupForm.GetInstance.UpdateDataSet();
            returnVal = true;
            return returnVal;
        }

        /// <summary>
        /// Removes every lookup row for one species, recording each one so it can be restored.
        /// </summary>
        public static bool DeleteAgeVolumePairs(int GCSpeciesID) {
            bool returnVal = false;
            // For species 7 this gives the filter "[GCSpeciesID] = 7", which matches all ages of
            // that species.
            string filterString = "[GCSpeciesID] = " + GCSpeciesID;
            DataRow[] deleteRows = Table.Select(filterString);
            if (deleteRows.Length > 0) {
                YieldLookupData.tblYieldLookupRow tmp;
                foreach (DataRow row in deleteRows) {
                    tmp = (YieldLookupData.tblYieldLookupRow)row;
                    // The values are read before Delete because the current values of a deleted
                    // DataRow can no longer be read. These records are ordered {GCSpeciesID, Age,
                    // Volume}, which differs from the AddRow records.
                    UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblYieldLookup, ActionType.DeleteRow,
                        new object[]{ tmp.GCSpeciesID, tmp.Age, tmp.Volume }));
                    tmp.Delete();
                }
                // The save only happens when at least one row matched. With no match the method
                // returns false and nothing is written or recorded.
                YieldLookupForm.GetInstance.UpdateDataSet();
                returnVal = true;
            }
            return returnVal;
        }
       
        /// <summary>
        /// Seeds a species with zero-volume rows at fixed age steps from 0 up to and including
        /// MaxAge. For example, MaxAge 100 with interval 10 adds ages 0, 10, …, 100: eleven rows,
        /// each with volume 0 and its own AddRow record.
        /// </summary>
        public static bool AddDefaultAgeVolume(int GCSpeciesID, int MaxAge, short AgeClassInterval) {
            short age = 0;
            float volume = 0;
            bool returnVal = false;
            // Age starts at 0 and is compared with MaxAge using <=, so MaxAge is included whenever
            // it falls on a step.
            for (; age <= MaxAge; age += AgeClassInterval) {
                YieldLookupForm.Table.AddtblYieldLookupRow(age, GCSpeciesID, volume);
                UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblYieldLookup, ActionType.AddRow,
                   new object[]{ age, GCSpeciesID, volume }));
            }
            // Returns true after saving, however many rows were added.
            YieldLookupForm.GetInstance.UpdateDataSet();
            returnVal = true;
            return returnVal;
        }

        /// <summary>
        /// The two record shapes differ: AddRow stores {age, species, volume} and DeleteRow stores
        /// {species, age, volume}. That is why the indexes below are swapped between the two cases.
        /// </summary>
        public static void UndoAction(UndoAction Action) {
            switch (Action.Actiontype) {
                case ActionType.AddRow:
                    // Undoes an add by removing the single pair: species from index 1, age from
                    // index 0.
                    YieldLookupForm.DeleteAgeVolumePair(Convert.ToInt32(Action.Parameters[1]), Convert.ToInt16(Action.Parameters[0]));
                    break;
                case ActionType.DeleteRow:
                    // Undoes a delete by re-adding the row with its saved volume, so the original
                    // value is restored rather than a default.
                    YieldLookupForm.AddRow(Convert.ToInt32(Action.Parameters[0]), Convert.ToInt16(Action.Parameters[1]), Convert.ToSingle(Action.Parameters[2]));
                    break;
            }
        }
    }

    public class SimulationAssumptionForm : GeneratedDataset.SimulationAssumptionForm {
        /// <summary>
        /// SimulationID is assigned by the base call through ref. The undo entry is recorded only
        /// when that call reports success, so a failed add leaves the buffer unchanged.
        /// </summary>
        public static new bool AddRow(ref int SimulationID, string Name, string Description, int StandInitID, int RunID, string ResultsDBName, string ResultsDBPath, int RulesVersionID, int NumberOfYearsInTimestep, bool doUpdate, bool doCommit) {
            bool returnVal = GeneratedDataset.SimulationAssumptionForm.AddRow(ref SimulationID, Name, Description, StandInitID, RunID, ResultsDBName, ResultsDBPath, RulesVersionID, NumberOfYearsInTimestep, doUpdate, doCommit);
            if (returnVal) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblSimulation, ActionType.AddRow,
                new object[]{ SimulationID, Name, Description, StandInitID, RunID, ResultsDBName, ResultsDBPath, RulesVersionID, NumberOfYearsInTimestep, doUpdate, doCommit }));
            return returnVal;
        }

        public static void UndoAction(UndoAction Action) {
            switch (Action.Actiontype) {
                case ActionType.AddRow:
                    // Parameters[0] is the SimulationID returned by the add. The delete passes
                    // true for both flags.
                    SimulationAssumptionForm.DeleteRow(Convert.ToInt32(Action.Parameters[0]), true, true);
                    break;
            }
        }
    }

    /// <summary>
    /// Adds no members; all behaviour comes from the generated base type.
    /// </summary>
    public class SimulationAssumptionData : GeneratedDataset.SimulationAssumptionData {

    }

    public class DOMParametersForm : GeneratedDataset.DOMParametersForm {
        /// <summary>
        /// Rows are keyed by the pair of turnover scenario ID and soil pool ID. Both are stored
        /// first in the record so the undo can delete by that pair.
        /// </summary>
        public static new bool AddRow(short RunDOMTurnoverScenarioID, short SoilPoolID, float MaxDecayRate_hard, float MaxDecayRate_soft, float OrganicMatterDecayRate, float PropToAtmosphere, float Q10, float ReferenceTemp, bool doUpdate) {
            bool returnVal = GeneratedDataset.DOMParametersForm.AddRow(RunDOMTurnoverScenarioID, SoilPoolID, MaxDecayRate_hard, MaxDecayRate_soft, OrganicMatterDecayRate, PropToAtmosphere, Q10, ReferenceTemp, doUpdate);
            if (returnVal) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblDOMParameters, ActionType.AddRow,
                new object[]{ RunDOMTurnoverScenarioID, SoilPoolID, MaxDecayRate_hard, MaxDecayRate_soft, OrganicMatterDecayRate, PropToAtmosphere, Q10, ReferenceTemp, doUpdate }));
            return returnVal;
        }

        /// <summary>
        /// Finds the row by its two-part key. If there is no such row, it returns false without
        /// recording or saving anything.
        /// </summary>
        public static new bool UpdateRow(short RunDOMTurnoverScenarioID, short SoilPoolID, float MaxDecayRate_hard, float MaxDecayRate_soft, float OrganicMatterDecayRate, float PropToAtmosphere, float Q10, float ReferenceTemp) {
            bool returnVal = false;
            DOMParametersData.tblDOMParametersRow editRow = DOMParametersForm.Table.FindByRunDOMTurnoverScenarioIDSoilPoolID(RunDOMTurnoverScenarioID, SoilPoolID);
            if (editRow != null) {
                // The old values are captured before any field is overwritten. The record holds
                // the key pair followed by six floats in the same order the base UpdateRow takes
                // them.
                UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblDOMParameters, ActionType.UpdateRow,
                    new object[]{ RunDOMTurnoverScenarioID, SoilPoolID, editRow.MaxDecayRate_hard, editRow.MaxDecayRate_soft, editRow.OrganicMatterDecayRate, editRow.PropToAtmosphere, editRow.Q10, editRow.ReferenceTemp }));
                editRow.MaxDecayRate_hard = MaxDecayRate_hard;
                editRow.MaxDecayRate_soft = MaxDecayRate_soft;
                editRow.OrganicMatterDecayRate = OrganicMatterDecayRate;
                editRow.PropToAtmosphere = PropToAtmosphere;
                editRow.Q10 = Q10;
                editRow.ReferenceTemp = ReferenceTemp;
                // The key columns are written back with the same values used to find the row, so
                // the row keeps its key.
                editRow.RunDOMTurnoverScenarioID = RunDOMTurnoverScenarioID;
                editRow.SoilPoolID = SoilPoolID;
                DOMParametersForm.GetInstance.UpdateDataSet();
                returnVal = true;
            }
            return returnVal;
        }

        /// <summary>
        /// Restores state for AddRow and UpdateRow records; any other action type is ignored.
        /// </summary>
        public static void UndoAction(UndoAction Action) {
            switch (Action.Actiontype) {
                case ActionType.AddRow:
                    DOMParametersForm.delteRow(Convert.ToInt16(Action.Parameters[0]), Convert.ToInt16(Action.Parameters[1]));
                    break;
                case ActionType.UpdateRow:
                    // Calls the generated base UpdateRow, not this wrapper's, so restoring old
                    // values pushes no new undo entry that would itself need undoing.
                    GeneratedDataset.DOMParametersForm.UpdateRow(Convert.ToInt16(Action.Parameters[0]), Convert.ToInt16(Action.Parameters[1]), Convert.ToSingle(Action.Parameters[2]), Convert.ToSingle(Action.Parameters[3]), Convert.ToSingle(Action.Parameters[4]), Convert.ToSingle(Action.Parameters[5]), Convert.ToSingle(Action.Parameters[6]), Convert.ToSingle(Action.Parameters[7]));
                    break;
            }
        }
    }

    public class DOMParametersData : GeneratedDataset.DOMParametersData {

    }

    public class DisturbanceTypeForm : GeneratedDataset.DisturbanceTypeForm {
        /// <summary>
        /// Same pattern as the other keyed adds: DistTypeID comes back through ref and is recorded
        /// only on success.
        /// </summary>
        public static new bool AddRow(ref short DistTypeID, string DistTypeName, bool OnOffSwitch, string Description, short DefaultDistTypeID, bool IsStandReplacing, bool IsMultiYear, int MultiYearCount, bool IsMonteCarlo, bool doUpdate, bool doCommit) {
            bool returnVal = GeneratedDataset.DisturbanceTypeForm.AddRow(ref DistTypeID, DistTypeName, OnOffSwitch, Description, DefaultDistTypeID, IsStandReplacing, IsMultiYear, MultiYearCount, IsMonteCarlo, doUpdate, doCommit);
            if (returnVal) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblDisturbanceType, ActionType.AddRow,
                new object[]{ DistTypeID, DistTypeName, OnOffSwitch, Description, DefaultDistTypeID, IsStandReplacing, IsMultiYear, MultiYearCount, IsMonteCarlo, doUpdate, doCommit }));
            return returnVal;
        }

        public static void UndoAction(UndoAction Action) {
            switch (Action.Actiontype) {
                case ActionType.AddRow:
                    // Deletes by the DistTypeID saved at index 0, with both flags true.
                    DisturbanceTypeForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), true, true);
                    break;
            }
        }
    }

    public class DisturbanceTypeData : GeneratedDataset.DisturbanceTypeData {

    }

    public class RunTableDetailsForm : GeneratedDataset.RunTableDetailsForm {
        /// <summary>
        /// The undo entry is recorded only on success, but UpdateDataSet runs whether or not the
        /// base add succeeded.
        /// </summary>
        public static new bool AddRow(int RunID, int RunLength, bool SVOMerging, bool BiasedSVOMerging, bool PreDistInsertion, bool NegativeDiffMerging, int MaxNumMergeCandidates, bool DeleteZeroAreaSVOs, int ZeroAreaSVOOption, int SmallAreaSVOCriteria, int SVOMergingAttributeAssumptionID, int SVOMergingToleranceAssumptionID) {
            bool returnVal = false;
            returnVal = GeneratedDataset.RunTableDetailsForm.AddRow(RunID, RunLength, SVOMerging, BiasedSVOMerging, PreDistInsertion, NegativeDiffMerging, MaxNumMergeCandidates, DeleteZeroAreaSVOs, ZeroAreaSVOOption, SmallAreaSVOCriteria, SVOMergingAttributeAssumptionID, SVOMergingToleranceAssumptionID);
            if (returnVal) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblRunTableDetails, ActionType.AddRow,
                    new object[]{ RunID, RunLength, SVOMerging, BiasedSVOMerging, PreDistInsertion, NegativeDiffMerging, MaxNumMergeCandidates, DeleteZeroAreaSVOs, ZeroAreaSVOOption, SmallAreaSVOCriteria, SVOMergingAttributeAssumptionID, SVOMergingToleranceAssumptionID }));
            RunTableDetailsForm.GetInstance.UpdateDataSet();
            return returnVal;
        }

        /// <summary>
        /// Updates every non-key column of the run found by RunID. It returns false and changes
        /// nothing when no row has that RunID.
        /// </summary>
        public static new bool UpdateRow(int RunID, int RunLength, bool SVOMerging, bool BiasedSVOMerging, bool PreDistInsertion, bool NegativeDiffMerging, int MaxNumMergeCandidates, bool DeleteZeroAreaSVOs, int ZeroAreaSVOOption, int SmallAreaSVOCriteria, int SVOMergingAttributeAssumptionID, int SVOMergingToleranceAssumptionID) {
            bool returnVal = false;
            RunTableDetailsData.tblRunTableDetailsRow editRow = RunTableDetailsForm.Table.FindByRunID(RunID);
            if (editRow != null) {
                // Rather than listing fields, the record stores the row's whole ItemArray, taken
                // before the assignments below, as a nested array at index 1. For example,
                // Parameters = {RunID, object[] of all column values}.
                UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblRunTableDetails, ActionType.UpdateRow,
                   new object[]{ RunID, editRow.ItemArray }));
                editRow.BiasedSVOMerging = BiasedSVOMerging;
                editRow.DeleteZeroAreaSVOs = DeleteZeroAreaSVOs;
                editRow.MaxNumMergeCandidates = MaxNumMergeCandidates;
                editRow.NegativeDiffMerging = NegativeDiffMerging;
                editRow.PreDistInsertion = PreDistInsertion;
                editRow.RunLength = RunLength;
                editRow.SmallAreaSVOCriteria = SmallAreaSVOCriteria;
                editRow.SVOMerging = SVOMerging;
                editRow.SVOMergingAttributeAssumptionID = SVOMergingAttributeAssumptionID;
                editRow.SVOMergingToleranceAssumptionID = SVOMergingToleranceAssumptionID;
                editRow.ZeroAreaSVOOption = ZeroAreaSVOOption;
                RunTableDetailsForm.GetInstance.UpdateDataSet();
                returnVal = true;
            }
            return returnVal;
        }

        public static void UndoAction(UndoAction Action) {
            switch (Action.Actiontype) {
                case ActionType.AddRow:
                    // Parameters[0] is the RunID of the added row, deleted with both flags true.
                    RunTableDetailsForm.DeleteRow(Convert.ToInt32(Action.Parameters[0]), true, true);
                    break;
                case ActionType.UpdateRow:
                    // The saved values, empty ones included, are written straight back to the row,
                    // so this undo leaves no new entry; UpdateDataSet then saves the row.
                    RunTableDetailsForm.Table.FindByRunID(Convert.ToInt32(Action.Parameters[0])).ItemArray = (object[])Action.Parameters[1];
                    RunTableDetailsForm.GetInstance.UpdateDataSet();
                    break;
            }
        }
    }

    public class RunDOMTurnoverScenarioForm : GeneratedDataset.RunDOMTurnoverScenarioForm {
        /// <summary>
        /// The scenario ID is assigned through ref and recorded only when the base add succeeds.
        /// </summary>
        public static new bool AddRow(ref short RunDOMTurnoverScenarioID, string name, string description) {
            bool returnVal = GeneratedDataset.RunDOMTurnoverScenarioForm.AddRow(ref RunDOMTurnoverScenarioID, name, description);
            if (returnVal) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblRunDOMTurnoverScenario, ActionType.AddRow,
                new object[]{ RunDOMTurnoverScenarioID, name, description }));

            return returnVal;
        }

        public static void UndoAction(UndoAction Action) {
            switch (Action.Actiontype) {
                case ActionType.AddRow:
                    // Removes the scenario whose ID was saved at index 0.
                    RunDOMTurnoverScenarioForm.delteRow(Convert.ToInt16(Action.Parameters[0]));
                    break;
            }
        }
    }

    public class RunDOMTurnoverScenarioData : GeneratedDataset.RunDOMTurnoverScenarioData {

    }

    public class RunDisturbanceScenarioForm : GeneratedDataset.RunDisturbanceScenarioForm {
        /// <summary>
        /// Same recording pattern: the ID comes back through ref and all arguments are saved,
        /// including doUpdate and doCommit.
        /// </summary>
        public static new bool AddRow(ref short RunDisturbanceScenarioID, string Name, string Description, bool doUpdate, bool doCommit) {
            bool returnVal = GeneratedDataset.RunDisturbanceScenarioForm.AddRow(ref RunDisturbanceScenarioID, Name, Description, doUpdate, doCommit);
            if (returnVal) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblRunDisturbanceScenario, ActionType.AddRow,
                new object[]{ RunDisturbanceScenarioID, Name, Description, doUpdate, doCommit }));

            return returnVal;
        }

        public static void UndoAction(UndoAction Action) {
            switch (Action.Actiontype) {
                case ActionType.AddRow:
                    // Deletes by the scenario ID saved at index 0, with both flags true.
                    RunDisturbanceScenarioForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), true, true);
                    break;
            }
        }
    }

    public class RunDisturbanceScenarioData : GeneratedDataset.RunDisturbanceScenarioData {

    }

    public class RunBiomassTurnoverScenarioLookupForm : GeneratedDataset.RunBiomassTurnoverScenarioLookupForm {
        /// <summary>
        /// Rows are keyed by biomass turnover scenario ID and species ID, both passed in rather
        /// than assigned, and stored first in the record.
        /// </summary>
        public static new bool AddRow(short RunBiomassTurnoverScenarioID, short SpeciesID, float BranchesToBranchSnag, float CoarseRootTurnProp, float FineRootTurnPropIntercept, float FineRootTurnPropSlope, float HwoodDecayMultiplier, float InterceptRootToTotal, float SlopeRootToTotal, bool doUpdate) {
            bool returnVal = GeneratedDataset.RunBiomassTurnoverScenarioLookupForm.AddRow(RunBiomassTurnoverScenarioID, SpeciesID, BranchesToBranchSnag, CoarseRootTurnProp, FineRootTurnPropIntercept, FineRootTurnPropSlope, HwoodDecayMultiplier, InterceptRootToTotal, SlopeRootToTotal, doUpdate);
            if (returnVal) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblRunBiomassTurnoverScenarioLookup, ActionType.AddRow,
                new object[]{ RunBiomassTurnoverScenarioID, SpeciesID, BranchesToBranchSnag, CoarseRootTurnProp, FineRootTurnPropIntercept, FineRootTurnPropSlope, HwoodDecayMultiplier, InterceptRootToTotal, SlopeRootToTotal, doUpdate }));

            return returnVal;
        }

        public static void UndoAction(UndoAction Action) {
            switch (Action.Actiontype) {
                case ActionType.AddRow:
                    // Deletes by the two-part key at indexes 0 and 1.
                    RunBiomassTurnoverScenarioLookupForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), Convert.ToInt16(Action.Parameters[1]));
                    break;
            }
        }
    }

    public class RunBiomassTurnoverScenarioLookupData : GeneratedDataset.RunBiomassTurnoverScenarioLookupData {

    }

    public class BiomassToCarbonForm : GeneratedDataset.BiomassToCarbonForm {
        /// <summary>
        /// The record is {BiomassID, Multiplier, scenario ID, Softwood, doUpdate}; the undo relies
        /// only on indexes 0, 2 and 3.
        /// </summary>
        public static new bool AddRow(short BiomassID, Single Multiplier, short RunBiomassConversionScenarioID, bool Softwood, bool doUpdate) {
            bool returnVal = GeneratedDataset.BiomassToCarbonForm.AddRow(BiomassID, Multiplier, RunBiomassConversionScenarioID, Softwood, doUpdate);
            if (returnVal) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblBiomassToCarbon, ActionType.AddRow,
                new object[]{ BiomassID, Multiplier, RunBiomassConversionScenarioID, Softwood, doUpdate }));

            return returnVal;
        }

        /// <summary>
        /// Copies every row of the archive's default biomass-to-carbon table into the given
        /// conversion scenario, then saves once. It returns true even when the default table has no
        /// rows.
        /// </summary>
        public static bool CopyDefaultBiomassToCarbon(short RunBiomassConversionScenarioID) {
            bool returnVal = false;
            foreach (DataRow row in ArchiveIndexDataset.BiomassToCarbonDefaultForm.Table.Rows) {
                ArchiveIndexDataset.BiomassToCarbonDefaultData.tblBiomassToCarbonDefaultRow tmp = (ArchiveIndexDataset.BiomassToCarbonDefaultData.tblBiomassToCarbonDefaultRow)row;
                // These records hold four items, with no doUpdate. The undo handler reads only
                // indexes 0, 2 and 3, so these records and the five-item ones from AddRow are both
                // handled.
                UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblBiomassToCarbon, ActionType.AddRow,
                    new object[]{ tmp.BiomassID, tmp.Multiplier, RunBiomassConversionScenarioID, tmp.Softwood }));
                BiomassToCarbonForm.Table.AddtblBiomassToCarbonRow(tmp.BiomassID, tmp.Multiplier, RunBiomassConversionScenarioID, tmp.Softwood);
            }
            // A single save after the loop persists all copied rows together.
            BiomassToCarbonForm.GetInstance.UpdateDataSet();
            returnVal = true;
            return returnVal;
        }

        public static void UndoAction(UndoAction Action) {
            switch (Action.Actiontype) {
                case ActionType.AddRow:
                    // A row is identified by BiomassID, scenario ID and the Softwood flag, read
                    // from indexes 0, 2 and 3.
                    BiomassToCarbonForm.DelteRow(Convert.ToInt16(Action.Parameters[0]), Convert.ToInt16(Action.Parameters[2]), Convert.ToBoolean(Action.Parameters[3]));
                    break;
            }
        }
    }

    public class StandInitHistoricGCScenarioForm : GeneratedDataset.StandInitHistoricGCScenarioForm {
        /// <summary>
        /// The ID is assigned through ref and recorded with the other arguments only when the base
        /// add reports success.
        /// </summary>
        public static new bool AddRow(ref short StandInitGCAssumptionID, string Name, string Description, bool doUpdate, bool doCommit) {
            bool returnVal = GeneratedDataset.StandInitHistoricGCScenarioForm.AddRow(ref StandInitGCAssumptionID, Name, Description, doUpdate, doCommit);
            if (returnVal) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblStandInitHistoricGCScenario, ActionType.AddRow,
                new object[]{ StandInitGCAssumptionID, Name, Description, doUpdate, doCommit }));

            return returnVal;
        }

        public static void UndoAction(UndoAction Action) {
            switch (Action.Actiontype) {
                case ActionType.AddRow:
                    // Deletes by the ID saved at index 0, with both flags true.
                    StandInitHistoricGCScenarioForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), true, true);
                    break;
            }
        }
    }

    public class StandInitHistoricGCScenarioData : GeneratedDataset.StandInitHistoricGCScenarioData {

    }

    public class SPUForm : GeneratedDataset.SPUForm {
        /// <summary>
        /// SPUID is assigned through ref; the full argument list, including doUpdate and doCommit,
        /// is recorded only on success.
        /// </summary>
        public static new bool AddRow(ref int SPUID, short AdminBoundaryID, int DefaultSPUID, short EcoBoundaryID, int MapsheetID, bool SPUOnOffSwitch, bool doUpdate, bool doCommit) {
            bool returnVal = GeneratedDataset.SPUForm.AddRow(ref SPUID, AdminBoundaryID, DefaultSPUID, EcoBoundaryID, MapsheetID, SPUOnOffSwitch, doUpdate, doCommit);
            if (returnVal) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblSPU, ActionType.AddRow,
                new object[]{ SPUID, AdminBoundaryID, DefaultSPUID, EcoBoundaryID, MapsheetID, SPUOnOffSwitch, doUpdate, doCommit }));

            return returnVal;
        }

        public static void UndoAction(UndoAction Action) {
            switch (Action.Actiontype) {
                case ActionType.AddRow:
                    // SPU keys are int, so index 0 is converted with ToInt32, unlike the short
                    // keys used by most other tables here.
                    SPUForm.DeleteRow(Convert.ToInt32(Action.Parameters[0]), true, true);
                    break;
            }
        }
    }

    public class SPUData : GeneratedDataset.SPUData {

    }

    /// <summary>
    /// Adds no members and no undo handler, so changes made through this type are not recorded for
    /// undo.
    /// </summary>
    public class SoilPoolsForm : GeneratedDataset.SoilPoolsForm {

    }

    public class RunGrowthScenarioForm : GeneratedDataset.RunGrowthScenarioForm {
        /// <summary>
        /// The scenario ID comes back through ref and is recorded with name and description only on
        /// success.
        /// </summary>
        public static new bool AddRow(ref short RunGrowthScenarioID, string Name, string Description) {
            bool returnVal = GeneratedDataset.RunGrowthScenarioForm.AddRow(ref RunGrowthScenarioID, Name, Description);
            if (returnVal) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblRunGrowthScenario, ActionType.AddRow,
                new object[]{ RunGrowthScenarioID, Name, Description }));

            return returnVal;
        }

        public static void UndoAction(UndoAction Action) {
            switch (Action.Actiontype) {
                case ActionType.AddRow:
                    // Deletes the growth scenario whose ID was saved at index 0.
                    RunGrowthScenarioForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]));
                    break;
            }
        }
    }

    public class RunGrowthScenarioData : GeneratedDataset.RunGrowthScenarioData {

    }

    public class RunBiomassConversionScenarioForm : GeneratedDataset.RunBiomassConversionScenarioForm {
        /// <summary>
        /// Same pattern: ID through ref, recorded only when the base add succeeds.
        /// </summary>
        public static new bool AddRow(ref short RunBiomassConversionScenarioId, string name, string description) {
            bool returnVal = GeneratedDataset.RunBiomassConversionScenarioForm.AddRow(ref RunBiomassConversionScenarioId, name, description);
            if (returnVal) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblRunBiomassConversionScenario, ActionType.AddRow,
               new object[]{ RunBiomassConversionScenarioId, name, description }));

            return returnVal;
        }

        public static void UndoAction(UndoAction Action) {
            switch (Action.Actiontype) {
                case ActionType.AddRow:
                    // Removes the conversion scenario by the ID saved at index 0.
                    RunBiomassConversionScenarioForm.DelteRow(Convert.ToInt16(Action.Parameters[0]));
                    break;
            }
        }
    }

    public class RunBiomassConversionScenarioData : GeneratedDataset.RunBiomassConversionScenarioData {

    }

    /// <summary>
    /// The summary form and data types below add no members and take part in no undo recording.
    /// </summary>
    public class QryDistEventsAndTransitionsSummaryForm : GeneratedDataset.QryDistEventsAndTransitionsSummaryForm {

    }

    public class QryDistEventsAndTransitionsSummaryData : GeneratedDataset.QryDistEventsAndTransitionsSummaryData {

    }
}
