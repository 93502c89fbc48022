// Data form of tblCBMVersion (the CBM executables known to the archive index).

namespace ArchiveIndexDataset
{
	public class CBMVersionForm : ArchiveDefaultForm<CBMVersionForm, CBMVersionData>
	{
		protected CBMVersionForm() { }

		public static CBMVersionData.tblCBMVersionDataTable Table
		{
			get { return GetInstance.DataSet.tblCBMVersion; }
		}

		/// <summary>
		/// Returns false without saving when no row has that ID; otherwise it sets all six fields
		/// and writes them through Save with the write on and no commit, so a failure rejects all
		/// pending changes.
		/// </summary>
		public static bool UpdateRow(int CBMVersionID, string Description, string ExecutableFileName, string ExecutablePath, string Name, string Type, string Version)
		{
			CBMVersionData.tblCBMVersionRow row = Table.FindByCBMVersionID(CBMVersionID);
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
