// Data form of tblSpeciesType; species are copied from the archive's default species types.
using System;
using System.Collections;
using System.Data;

namespace GeneratedDataset
{
	public class SpeciesTypeForm : DataForm<SpeciesTypeForm, SpeciesTypeData>
	{
		protected SpeciesTypeForm() { }

		public static SpeciesTypeData.tblSpeciesTypeDataTable Table
		{
			get { return GetInstance.DataSet.tblSpeciesType; }
		}

		public static bool UpdateRow(short SpeciesTypeID, string SpeciesTypeName, short ForestTypeID, short CanFI_Code, short DefaultSpeciesTypeID, short GenusID)
		{
			SpeciesTypeData.tblSpeciesTypeRow row = Table.FindBySpeciesTypeID(SpeciesTypeID);
			if (row == null) return false;
			return Save(delegate
			{
				row.SpeciesTypeName = SpeciesTypeName;
				row.ForestTypeID = ForestTypeID;
				row.CanFI_Code = CanFI_Code;
				row.DefaultSpeciesTypeID = DefaultSpeciesTypeID;
				row.GenusID = GenusID;
			});
		}

		public static short GetSpeciesTypeIDByName(string SpeciesTypeName)
		{
			foreach (SpeciesTypeData.tblSpeciesTypeRow row in Table.Rows)
			{
				if (row.RowState != DataRowState.Deleted && !row.IsSpeciesTypeNameNull() && row.SpeciesTypeName == SpeciesTypeName) return row.SpeciesTypeID;
			}
			return Utilities.UN_DEFINED;
		}

		public static bool AddSpeciesTypeByCopyingDefault(int SPUID, ArrayList DefaultSpeciesTypeIDs, short RunBiomassConversionScenarioID, short RunBiomassTurnoverScenarioID, bool doCommit)
		{
			bool result = true;
			foreach (object defaultID in DefaultSpeciesTypeIDs)
			{
				ArchiveIndexDataset.SpeciesTypeDefaultData.tblSpeciesTypeDefaultRow source = ArchiveIndexDataset.SpeciesTypeDefaultForm.Table.FindBySpeciesTypeID(Convert.ToInt16(defaultID));
				if (source == null)
				{
					result = false;
					continue;
				}
				short id = Utilities.UN_DEFINED;
				foreach (SpeciesTypeData.tblSpeciesTypeRow row in Table.Select("DefaultSpeciesTypeID = " + source.SpeciesTypeID)) id = row.SpeciesTypeID;
				if (id == Utilities.UN_DEFINED)
				{
					id = (short)Utilities.GetNextIndex(Table);
					short newID = id;
					result &= Save(delegate
					{
						SpeciesTypeData.tblSpeciesTypeRow row = Table.NewtblSpeciesTypeRow();
						row.SpeciesTypeID = newID;
						row.DefaultSpeciesTypeID = source.SpeciesTypeID;
						row["SpeciesTypeName"] = source["SpeciesTypeName"];
						row["ForestTypeID"] = source["ForestTypeID"];
						row["CanFI_Code"] = source["CanFI_Code"];
						row["GenusID"] = source["GenusID"];
						row.Softwood = !source.IsForestTypeIDNull() && source.ForestTypeID == 1;
						Table.AddtblSpeciesTypeRow(row);
					}, true, doCommit);
				}
				if (RunBiomassConversionScenarioID > 0 && RunBiomassTurnoverScenarioID > 0)
				{
					result &= AddBioTotalStemwoodAndRunBiomassTurnoverScenarioLookup(RunBiomassConversionScenarioID, SPUID, id, RunBiomassTurnoverScenarioID);
				}
			}
			return result;
		}

		public static bool AddBioTotalStemwoodAndRunBiomassTurnoverScenarioLookup(short RunBiomassConversionScenarioID, int SPUID, short SpeciesTypeID, short RunBiomassTurnoverScenarioID)
		{
			SpeciesTypeData.tblSpeciesTypeRow species = Table.FindBySpeciesTypeID(SpeciesTypeID);
			if (species == null) return false;
			short defaultSpeciesTypeID = species.IsDefaultSpeciesTypeIDNull() ? Utilities.UN_DEFINED : species.DefaultSpeciesTypeID;
			return AddBioTotalStemwood(RunBiomassConversionScenarioID, SPUID, SpeciesTypeID, defaultSpeciesTypeID)
				& AddBiomassTurnover(RunBiomassTurnoverScenarioID, SpeciesTypeID, defaultSpeciesTypeID);
		}

		private static bool AddBioTotalStemwood(short RunBiomassConversionScenarioID, int SPUID, short SpeciesTypeID, short DefaultSpeciesTypeID)
		{
			BioTotalStemwoodData.tblBioTotalStemwoodDataTable table = BioTotalStemwoodForm.Table;
			if (table.FindByRunBiomassConversionScenarioIDSPUIDSpeciesTypeID(RunBiomassConversionScenarioID, SPUID, SpeciesTypeID) != null) return true;
			try
			{
				BioTotalStemwoodData.tblBioTotalStemwoodRow row = table.NewtblBioTotalStemwoodRow();
				row.RunBiomassConversionScenarioID = RunBiomassConversionScenarioID;
				row.SPUID = SPUID;
				row.SpeciesTypeID = SpeciesTypeID;
				SPUData.tblSPURow spu = SPUForm.Table.FindBySPUID(SPUID);
				if (spu != null && !spu.IsDefaultSPUIDNull())
				{
					foreach (DataRow source in BioTotalStemwoodDefaults(spu.DefaultSPUID, DefaultSpeciesTypeID))
					{
						foreach (DataColumn column in source.Table.Columns)
						{
							if (table.Columns.Contains(column.ColumnName) && Array.IndexOf(table.PrimaryKey, table.Columns[column.ColumnName]) < 0) row[column.ColumnName] = source[column];
						}
					}
				}
				table.AddtblBioTotalStemwoodRow(row);
				BioTotalStemwoodForm.GetInstance.UpdateDataSet();
				return true;
			}
			catch (Exception ex)
			{
				Utilities.ReportError(ex);
				table.RejectChanges();
				return false;
			}
		}

		/// <summary>
		/// The archive's volume-to-biomass defaults of a default species in a default SPU: those of
		/// the species, else of its genus, else of its forest type.
		/// </summary>
		public static DataRow[] BioTotalStemwoodDefaults(int DefaultSPUID, short DefaultSpeciesTypeID)
		{
			DataRow[] found = BioTotalStemwoodSpeciesTypeDefaultForm.Table.Select("DefaultSPUID = " + DefaultSPUID + " AND DefaultSpeciesTypeID = " + DefaultSpeciesTypeID);
			ArchiveIndexDataset.SpeciesTypeDefaultData.tblSpeciesTypeDefaultRow species = ArchiveIndexDataset.SpeciesTypeDefaultForm.Table.FindBySpeciesTypeID(DefaultSpeciesTypeID);
			if (found.Length == 0 && species != null && !species.IsGenusIDNull())
				found = BioTotalStemwoodGenusDefaultForm.Table.Select("DefaultSPUID = " + DefaultSPUID + " AND DefaultGenusID = " + species.GenusID);
			if (found.Length == 0 && species != null && !species.IsForestTypeIDNull())
				found = BioTotalStemwoodForestTypeDefaultForm.Table.Select("DefaultSPUID = " + DefaultSPUID + " AND DefaultForestTypeID = " + species.ForestTypeID);
			return found;
		}

		private static bool AddBiomassTurnover(short RunBiomassTurnoverScenarioID, short SpeciesTypeID, short DefaultSpeciesTypeID)
		{
			if (RunBiomassTurnoverScenarioLookupForm.Table.FindByRunBiomassTurnoverScenarioIDSpeciesID(RunBiomassTurnoverScenarioID, SpeciesTypeID) != null) return true;
			ArchiveIndexDataset.SpeciesTypeDefaultData.tblSpeciesTypeDefaultRow source = ArchiveIndexDataset.SpeciesTypeDefaultForm.Table.FindBySpeciesTypeID(DefaultSpeciesTypeID);
			if (source == null)
			{
				return RunBiomassTurnoverScenarioLookupForm.AddRow(RunBiomassTurnoverScenarioID, SpeciesTypeID, 0.25f, 0.02f, 0.0f, 0.641f, 1.0f, 0.0f, 0.0f, true);
			}
			return RunBiomassTurnoverScenarioLookupForm.AddRow(RunBiomassTurnoverScenarioID, SpeciesTypeID, source.BranchesToBranchSnag, source.CoarseRootTurnProp, source.FineRootTurnPropIntercept, source.FineRootTurnPropSlope, source.HwoodDecayMultiplier, source.InterceptRootToTotal, source.SlopeRootToTotal, true);
		}
	}
}
