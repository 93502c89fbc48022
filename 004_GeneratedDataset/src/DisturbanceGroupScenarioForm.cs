// Data form of tblDisturbanceGroupScenario.
using System.Data;

namespace GeneratedDataset
{
	public class DisturbanceGroupScenarioForm : DataForm<DisturbanceGroupScenarioForm, DisturbanceGroupScenarioData>
	{
		protected DisturbanceGroupScenarioForm() { }

		public static DisturbanceGroupScenarioData.tblDisturbanceGroupScenarioDataTable Table
		{
			get { return GetInstance.DataSet.tblDisturbanceGroupScenario; }
		}

		public static bool AddRow(ref short DisturbanceGroupScenarioID, string Name, string Description, int SimulationStartYear, short SPUGroupID, int SPUGroupTRScenarioID, short DistTypeID, short TimeStepSize, int DisturbanceGenerationStartYear, bool IsMonteCarlo, int ClassifierSetID, int CriteriaID, bool doUpdate, bool doCommit)
		{
			// The new ID is stored in the ref parameter before Save and copied to a local, since
			// the delegate cannot capture a ref parameter. It stays set if Save fails.
			DisturbanceGroupScenarioID = (short)Utilities.GetNextIndex(Table);
			short id = DisturbanceGroupScenarioID;
			// Arguments follow the typed Add method's order, which starts with ClassifierSetID and
			// CriteriaID and puts the new ID fifth.
			return Save(delegate { Table.AddtblDisturbanceGroupScenarioRow(ClassifierSetID, CriteriaID, Description, DisturbanceGenerationStartYear, id, DistTypeID, IsMonteCarlo, Name, SimulationStartYear, SPUGroupID, SPUGroupTRScenarioID, TimeStepSize); }, doUpdate, doCommit);
		}

		public static bool UpdateRow(short DisturbanceGroupScenarioID, string Name, string Description, int SimulationStartYear, short SPUGroupID, int SPUGroupTRScenarioID, short DistTypeID, short TimeStepSize, int DisturbanceGenerationStartYear, bool IsMonteCarlo, int ClassifierSetID, int CriteriaID, bool doUpdate, bool doCommit)
		{
			// Overwrites all eleven non-key columns, with doUpdate and doCommit passed through to
			// Save. A missing ID returns false.
			DisturbanceGroupScenarioData.tblDisturbanceGroupScenarioRow row = Table.FindByDisturbanceGroupScenarioID(DisturbanceGroupScenarioID);
			if (row == null) return false;
			return Save(delegate
			{
				row.Name = Name;
				row.Description = Description;
				row.SimulationStartYear = SimulationStartYear;
				row.SPUGroupID = SPUGroupID;
				row.SPUGroupTRScenarioID = SPUGroupTRScenarioID;
				row.DistTypeID = DistTypeID;
				row.TimeStepSize = TimeStepSize;
				row.DisturbanceGenerationStartYear = DisturbanceGenerationStartYear;
				row.IsMonteCarlo = IsMonteCarlo;
				row.ClassifierSetID = ClassifierSetID;
				row.CriteriaID = CriteriaID;
			}, doUpdate, doCommit);
		}

		public static bool DeleteRow(short DisturbanceGroupScenarioID, bool doUpdate, bool doCommit)
		{
			// A missing ID returns false and Save is never called.
			DisturbanceGroupScenarioData.tblDisturbanceGroupScenarioRow row = Table.FindByDisturbanceGroupScenarioID(DisturbanceGroupScenarioID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); }, doUpdate, doCommit);
		}

		public static short GetDisturbanceGroupAssumptionIDByDistType(short DistTypeID)
		{
			// Rows are sorted by DisturbanceGroupScenarioID, so the lowest ID with this DistTypeID
			// wins. For example, if scenarios 4 and 2 both have type 3, this returns 2. With no
			// matching row, UN_DEFINED is returned.
			DataRow[] rows = Table.Select("DistTypeID = " + DistTypeID, "DisturbanceGroupScenarioID");
			return rows.Length > 0 ? ((DisturbanceGroupScenarioData.tblDisturbanceGroupScenarioRow)rows[0]).DisturbanceGroupScenarioID : Utilities.UN_DEFINED;
		}
	}
}
