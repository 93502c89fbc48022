// Data form of tblSVLAttributes.
namespace GeneratedDataset
{
	public class SVLAttributeForm : DataForm<SVLAttributeForm, SVLAttributeData>
	{
		protected SVLAttributeForm() { }

		public static SVLAttributeData.tblSVLAttributesDataTable Table
		{
			get { return GetInstance.DataSet.tblSVLAttributes; }
		}

		public static string StandInitIDColumnName
		{
			get { return Table.StandInitIDColumn.ColumnName; }
		}

		public static bool AddRowWithDelay(int SVOID, int StandInitID, int SPUID, double SVOArea, short CreationDisturbance, int YearsSinceLastDist, int YearsSinceLUC, float TotalSoilPoolCarbon, float VFSoilPoolC_AG, float VFSoilPoolC_BG, float FSoilPoolC_AG, float FSoilPoolC_BG, float MSoilPoolC, float SSoilPoolC_AG, float SSoilPoolC_BG, float StemSnagPoolC_SW, float BranchSnagPoolC_SW, float StemSnagPoolC_HW, float BranchSnagPoolC_HW, float BlackCPool, float PSoilPoolC, int ClassifierSetID, int UNFCCForestType, bool isKF33, int UNFCCCYear, bool isKF34, int UNFCCProjectType, int projectID)
		{
			return Save(delegate { Table.AddtblSVLAttributesRow(SVOID, StandInitID, SPUID, SVOArea, CreationDisturbance, YearsSinceLastDist, YearsSinceLUC, TotalSoilPoolCarbon, VFSoilPoolC_AG, VFSoilPoolC_BG, FSoilPoolC_AG, FSoilPoolC_BG, MSoilPoolC, SSoilPoolC_AG, SSoilPoolC_BG, StemSnagPoolC_SW, BranchSnagPoolC_SW, StemSnagPoolC_HW, BranchSnagPoolC_HW, BlackCPool, PSoilPoolC, ClassifierSetID, UNFCCForestType, isKF33, UNFCCCYear, isKF34, UNFCCProjectType, projectID); }, false);
		}
	}
}
