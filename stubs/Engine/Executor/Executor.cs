// STAND-IN for the outside program CudaMakelist\Executor.exe (stand initialization on a GPU), which is not rebuilt:
// `Executor.exe "<input DB>" <simulation ID> "<output folder>" <0|2> <chunk size>` reads the simulation's forest inventory
// and growth curves from the input DB and writes one stand file per SPU (svlNNN.dat) into the output folder.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.IO;

namespace EngineStandIn
{
	public static class Executor
	{
		public static int Main(string[] args)
		{
			try
			{
				// Only the database path, simulation ID and output folder are read here; the 0|2
				// mode and the chunk size that the outside program takes after them are ignored.
				string outputFolder = args[2].Replace('\\', '/');
				Directory.CreateDirectory(outputFolder);
				using (OleDbConnection db = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + args[0]))
				{
					db.Open();
					DataRow standInit = Query(db, "SELECT s.StandInitID, i.StandInitGCAssumptionID, i.StandInitDistAssumptionID FROM tblSimulation s INNER JOIN tblStandInitialization i ON s.StandInitID = i.StandInitID WHERE s.SimulationID = ?", int.Parse(args[1])).Rows[0];
					GrowthCurves curves = new GrowthCurves(null);
					foreach (DataRow p in Query(db, "SELECT g.GCID, t.Softwood, y.Age, y.Volume FROM (tblGCSpecies g INNER JOIN tblSpeciesType t ON g.SpeciesTypeID = t.SpeciesTypeID) INNER JOIN tblYieldLookup y ON g.GCSpeciesID = y.GCSpeciesID ORDER BY g.GCID, y.Age").Rows)
					{
						curves.Add(Convert.ToInt32(p["GCID"]), Convert.ToBoolean(p["Softwood"]) ? 0 : 1, Convert.ToDouble(p["Age"]), Convert.ToDouble(p["Volume"]));
					}
					SortedDictionary<int, List<Stand>> bySpu = new SortedDictionary<int, List<Stand>>();
					DataTable inventory = Query(db, "SELECT i.SPUID, i.Area, i.Age, i.ClassifierSetID, g.LastPassGCID, d.LastPassDistTypeID FROM ((tblInventory i INNER JOIN tblInventoryGroupLookup l ON i.InventoryID = l.InventoryID) INNER JOIN tblStandInitHistoricGCLookup g ON l.InventoryGroupID = g.InventoryGroupID) LEFT JOIN tblStandInitDistScenarioLookup d ON (l.InventoryGroupID = d.InventoryGroupID AND d.StandInitDistAssumptionID = ?) WHERE g.StandInitGCAssumptionID = ? AND i.IsNonForest = 0 ORDER BY i.SPUID, i.InventoryID",
						standInit["StandInitDistAssumptionID"], standInit["StandInitGCAssumptionID"]);
					foreach (DataRow r in inventory.Rows)
					{
						List<string> classifiers = new List<string>();
						foreach (DataRow v in Query(db, "SELECT ClassifierValueID FROM tblClassifierSetValues WHERE ClassifierSetID = ? ORDER BY ClassifierID", r["ClassifierSetID"]).Rows)
						{
							classifiers.Add(Convert.ToString(v[0]));
						}
						int spu = Convert.ToInt32(r["SPUID"]);
						Stand s = Stand.FromInventory(spu, Convert.ToDouble(r["Area"]), Convert.ToInt32(r["Age"]), Convert.ToInt32(r["LastPassGCID"]),
							r.IsNull("LastPassDistTypeID") ? 0 : Convert.ToInt32(r["LastPassDistTypeID"]), classifiers.ToArray(), curves);
						if (!bySpu.ContainsKey(spu)) bySpu[spu] = new List<Stand>();
						bySpu[spu].Add(s);
					}
					foreach (KeyValuePair<int, List<Stand>> spu in bySpu)
					{
						StandFile.WriteMakelistOutput(Path.Combine(outputFolder, string.Format("svl{0:D3}.dat", spu.Key)), spu.Value, false);
					}
					Console.WriteLine("Executor stand-in: {0} forest records, {1} SPU stand files written to {2}", inventory.Rows.Count, bySpu.Count, outputFolder);
				}
				return 0;
			}
			catch (Exception e)
			{
				Console.Error.WriteLine(e.ToString());
				return 1;
			}
		}

		static DataTable Query(OleDbConnection db, string sql, params object[] values)
		{
			using (OleDbCommand cmd = new OleDbCommand(sql, db))
			{
				foreach (object v in values) cmd.Parameters.AddWithValue("?", v);
				DataTable t = new DataTable();
				new OleDbDataAdapter(cmd).Fill(t);
				return t;
			}
		}
	}
}
