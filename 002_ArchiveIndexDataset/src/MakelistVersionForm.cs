// Data form of tblMakelistVersion (the Makelist executables known to the archive index).

namespace ArchiveIndexDataset
{
	public class MakelistVersionForm : ArchiveDefaultForm<MakelistVersionForm, MakelistVersionData>
	{
		protected MakelistVersionForm() { }

		public static MakelistVersionData.tblMakelistVersionDataTable Table
		{
			get { return GetInstance.DataSet.tblMakelistVersion; }
		}

		/// <summary>
		/// Returns false without saving when the ID is unknown; otherwise it sets all six fields
		/// and writes them through Save with no commit, so a failure rejects every pending change.
		/// </summary>
		public static bool UpdateRow(int MakelistVersionID, string Description, string ExecutableFileName, string ExecutablePath, string Name, string Type, string Version)
		{
			MakelistVersionData.tblMakelistVersionRow row = Table.FindByMakelistVersionID(MakelistVersionID);
			if (row == null) return false;
			return Save(delegate
			{
				row.Description = Description;
				row.ExecutableFileName = ExecutableFileName;
				row.ExecutablePath = ExecutablePath;
				row.Name = Name;
				row.Type = Type;
				row.Version = Version;
			});
		}
	}
}
