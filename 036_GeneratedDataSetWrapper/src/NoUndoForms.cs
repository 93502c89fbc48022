// Undo entry points of the tables that no wrapper records actions on, so there is nothing to reverse.
namespace GeneratedDataSetWrapper
{
	public class BioTotalStemwoodForm : GeneratedDataset.BioTotalStemwoodForm
	{
		public static void UndoAction(UndoAction Action)
		{
		}
	}

	public class RunDisturbanceScenarioLookupForm : GeneratedDataset.RunDisturbanceScenarioLookupForm
	{
		public static void UndoAction(UndoAction Action)
		{
		}
	}

	public class RunGrowthTopStumpProportionForm : GeneratedDataset.RunGrowthTopStumpProportionForm
	{
		public static void UndoAction(UndoAction Action)
		{
		}
	}

	public class SpeciesTypeForm : GeneratedDataset.SpeciesTypeForm
	{
		public static void UndoAction(UndoAction Action)
		{
		}
	}

	public class SPUGroupClimateScenarioForm : GeneratedDataset.SPUGroupClimateScenarioForm
	{
		public static void UndoAction(UndoAction Action)
		{
		}
	}

	public class SPUGroupDMScenarioForm : GeneratedDataset.SPUGroupDMScenarioForm
	{
		public static void UndoAction(UndoAction Action)
		{
		}
	}
}
