// Undo entry point of tblBioTotalStemwood: no wrapper records actions on it, so there is nothing to reverse.
namespace GeneratedDataSetWrapper
{
	public class BioTotalStemwoodForm : GeneratedDataset.BioTotalStemwoodForm
	{
		public static void UndoAction(UndoAction Action)
		{
		}
	}
}
