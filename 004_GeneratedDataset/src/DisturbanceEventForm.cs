// Data form of tblDisturbanceEvents.

namespace GeneratedDataset
{
	public class DisturbanceEventForm : DataForm<DisturbanceEventForm, DisturbanceEventData>
	{
		protected DisturbanceEventForm() { }

		public static DisturbanceEventData.tblDisturbanceEventsDataTable Table
		{
			get { return GetInstance.DataSet.tblDisturbanceEvents; }
		}

		public static bool AddRow(ref int DisturbanceEventID, short DisturbanceGroupScenarioID, double DistArea, short TimeStepStart, short TimeStepSize, short NumberOfSteps, int SVOID, float Efficiency, short SortingCondition, short DistFormat, float MerchCarbonToDisturb, float PropOfRecordToDisturb, int ClassifierSetID, int CriteriaID, int OptionID, bool OverrideStaticTR)
		{
			// Turns a step count into a finish step: start + size * (count - 1). Start 5, size 2
			// and 3 steps give 5 + 2 * 2 = 9, covering steps 5, 7 and 9. The cast to short wraps
			// results past 32767, and a count of 0 gives a finish one step before the start.
			DisturbanceEventID = AddRow(DisturbanceGroupScenarioID, DistArea, TimeStepStart, (short)(TimeStepStart + TimeStepSize * (NumberOfSteps - 1)), SVOID, Efficiency, SortingCondition, DistFormat, MerchCarbonToDisturb, PropOfRecordToDisturb, ClassifierSetID, CriteriaID, OptionID, OverrideStaticTR);
			// The ref parameter receives the new ID or UN_DEFINED, and success is judged by
			// comparing against that sentinel.
			return DisturbanceEventID != Utilities.UN_DEFINED;
		}

		public static int AddRow(short DisturbanceGroupScenarioID, double DistArea, short TimeStepStart, short TimeStepFinish, int SVOID, float Efficiency, short SortingCondition, short DistFormat, float MerchCarbonToDisturb, float PropOfRecordToDisturb, int ClassifierSetID, int CriteriaID, int OptionID, bool OverrideStaticTR)
		{
			// The ID is taken before Save and captured by the delegate. It is returned only when
			// Save reports success; otherwise UN_DEFINED comes back.
			int id = Utilities.GetNextIndex(Table);
			bool added = Save(delegate { Table.AddtblDisturbanceEventsRow(ClassifierSetID, CriteriaID, DistArea, DistFormat, id, DisturbanceGroupScenarioID, Efficiency, MerchCarbonToDisturb, OptionID, OverrideStaticTR, PropOfRecordToDisturb, SortingCondition, SVOID, TimeStepFinish, TimeStepStart); });
			return added ? id : Utilities.UN_DEFINED;
		}

		public static bool UpdateDisturbanceEventRow(int DisturbanceEventID, short DisturbanceGroupScenarioID, double DistArea, short TimeStepStart, short TimeStepFinish, int SVOID, float Efficiency, short SortingCondition, short DistFormat, float MerchCarbonToDisturb, float PropOfRecordToDisturb, int ClassifierSetID, int CriteriaID, int OptionID, bool OverrideStaticTR)
		{
			// Rewrites every column except the DisturbanceEventID key in one Save with default
			// flags. A missing ID returns false.
			DisturbanceEventData.tblDisturbanceEventsRow row = Table.FindByDisturbanceEventID(DisturbanceEventID);
			if (row == null) return false;
			return Save(delegate
			{
				row.DisturbanceGroupScenarioID = DisturbanceGroupScenarioID;
				row.DistArea = DistArea;
				row.TimeStepStart = TimeStepStart;
				row.TimeStepFinish = TimeStepFinish;
				row.SVOID = SVOID;
				row.Efficiency = Efficiency;
				row.SortingCondition = SortingCondition;
				row.DistFormat = DistFormat;
				row.MerchCarbonToDisturb = MerchCarbonToDisturb;
				row.PropOfRecordToDisturb = PropOfRecordToDisturb;
				row.ClassifierSetID = ClassifierSetID;
				row.CriteriaID = CriteriaID;
				row.OptionID = OptionID;
				row.OverrideStaticTR = OverrideStaticTR;
			});
		}

		/// <summary>
		/// Unlike the update above, the delete lets the caller pass Save's second argument through
		/// doUpdate.
		/// </summary>
		public static bool DeleteRow(int DisturbanceEventID, bool doUpdate)
		{
			DisturbanceEventData.tblDisturbanceEventsRow row = Table.FindByDisturbanceEventID(DisturbanceEventID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); }, doUpdate);
		}
	}
}
