// Data form of tblSPUDefault (the default spatial units, each an admin and eco boundary pair).
using System.Collections;

namespace ArchiveIndexDataset
{
	public class SPUDefaultForm : ArchiveDefaultForm<SPUDefaultForm, SPUDefaultData>
	{
		protected SPUDefaultForm() { }

		public static SPUDefaultData.tblSPUDefaultDataTable Table
		{
			get { return GetInstance.DataSet.tblSPUDefault; }
		}

		public static int GetSPUDefaultIDByDefalutAdminAndEco(int AdminBoundaryID, int EcoBoundaryID)
		{
			// A linear scan that returns the SPUID of the first row matching both boundaries.
			foreach (SPUDefaultData.tblSPUDefaultRow row in Table.Rows)
			{
				if (row.AdminBoundaryID == AdminBoundaryID && row.EcoBoundaryID == EcoBoundaryID)
					return row.SPUID;
			}
			// With no match the result is Utilities.Numeric.InvalidId cast to int.
			return (int)Utilities.Numeric.InvalidId;
		}

		/// <summary>
		/// Collects every matching EcoBoundaryID, boxed, in row order with duplicates kept; the
		/// list is empty when the admin boundary has no row.
		/// </summary>
		public static ArrayList GetDefaultEcoBoundarysByAdminBoundaryID(int AdminBoundaryID)
		{
			ArrayList ecoBoundaryIDs = new ArrayList();
			foreach (SPUDefaultData.tblSPUDefaultRow row in Table.Rows)
			{
				if (row.AdminBoundaryID == AdminBoundaryID)
					ecoBoundaryIDs.Add(row.EcoBoundaryID);
			}
			return ecoBoundaryIDs;
		}
	}
}
