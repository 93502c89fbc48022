// Data form of tblSVLAttributesDefaultAfforestation (default pools of non-forest land by admin and eco boundary and pre-type).
using System.Collections;

namespace ArchiveIndexDataset
{
	public class SVLAttributesDefaultAfforestationForm : ArchiveDefaultForm<SVLAttributesDefaultAfforestationForm, SVLAttributesDefaultAfforestationData>
	{
		protected SVLAttributesDefaultAfforestationForm() { }

		public static SVLAttributesDefaultAfforestationData.tblSVLAttributesDefaultAfforestationDataTable Table
		{
			get { return GetInstance.DataSet.tblSVLAttributesDefaultAfforestation; }
		}

		/// <summary>
		/// Appends to the caller's list without clearing it, so repeated calls add up. Each row
		/// matching both boundaries adds its PreTypeID, duplicates included, and a null list throws
		/// once a match is found.
		/// </summary>
		public static void GetAfforestationPretypes(int AdminBoundaryID, int EcoBoundaryID, ArrayList preTypeIDs)
		{
			foreach (SVLAttributesDefaultAfforestationData.tblSVLAttributesDefaultAfforestationRow row in Table.Rows)
			{
				if (row.AdminBoundaryID == AdminBoundaryID && row.EcoBoundaryID == EcoBoundaryID)
					preTypeIDs.Add(row.PreTypeID);
			}
		}
	}
}
